Imports System.IO

Public Class m_RegisterUser

    Private Sub m_RegisterUser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Double buffering reduces flicker when the wizard swaps steps; each step is a group box
        ' that is made visible and docked to fill the form.
        Me.DoubleBuffered = True
        Me.AllowTransparency = True
        setMaxlength()
        GrpUserInfo.Visible = True
        GrpUserInfo.BackColor = Color.Transparent
        GrpUserInfo.Dock = DockStyle.Fill
        ' Shows the value held in sActivationKey; pf_SaveRecord later stores this box's text as
        ' ActivationKey, and both key checks hash it.
        txtUniqueKey.Text = sActivationKey
    End Sub
    Private Sub btnUserNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUserNext.Click
        GrpUserInfo.Visible = False
        GrpActivationOption.Visible = True
        GrpActivationOption.BackColor = Color.Transparent
        GrpActivationOption.Dock = DockStyle.Fill
    End Sub

    Private Sub btnActivationNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActivationNext.Click
        BtnWebNext.Enabled = False
        BtnWebPrevious.Enabled = True

        GrpActivationOption.Visible = False


        ' The three option boxes are kept mutually exclusive by their CheckedChanged handlers;
        ' with none ticked, the Else branch runs, the same as the support option.
        If chkOnline.Checked = True Then
            GrpWebService.Visible = True
            GrpWebService.BackColor = Color.Transparent
            GrpWebService.Dock = DockStyle.Fill
            ' Len returns 0 for both an empty string and Nothing, so either result sends the user
            ' back to the activation choices; a non-empty result goes straight to confirmation
            ' without BtnWebNext.
            If Len(gclsRegsiterUser.gf_RetrieveInternetKey(Me)) = 0 Then
                BtnWebNext.Enabled = False
                BtnWebPrevious.Enabled = True
                GrpActivationOption.Visible = True
            Else
                GrpConfirmation.Visible = True
                GrpConfirmation.BackColor = Color.Transparent
                GrpConfirmation.Dock = DockStyle.Fill
                ' The displayed product key joins the two values with a spaced dash, e.g. "AB12"
                ' and "XY" give "AB12 - XY".
                txtProductKey.Text = txtUniqueKey.Text & " - " & sUniqueKey
                txtProductKey.Enabled = False
            End If

        ElseIf chkDemo.Checked = True Then
            ' Demo saves at once with blnComplete False, so TrialVersion becomes True because
            ' chkDemo is checked, and ActivationKey is replaced by the current time.
            Call pf_SaveRecord(False)
            GrpCompleteDemo.Visible = True
            GrpCompleteDemo.BackColor = Color.Transparent
            GrpCompleteDemo.Dock = DockStyle.Fill
        Else
            ' The manual path clears the four key boxes so a key must be typed or simulated again.
            txtKey1.Text = ""
            txtKey2.Text = ""
            txtKey3.Text = ""
            txtKey4.Text = ""
            GrpConfirmation.Visible = True
            GrpConfirmation.BackColor = Color.Transparent
            GrpConfirmation.Dock = DockStyle.Fill
            txtProductKey.Text = txtUniqueKey.Text & " - " & sUniqueKey
            txtProductKey.Enabled = False
        End If
    End Sub

    Private Sub setMaxlength()
        Dim dtSecurity As DataTable
        ' Reads the first table of the DataSet that owns drSecurity; its columns must carry a
        ' MaxLength from the loaded schema, because an unset DataColumn.MaxLength is -1 and
        ' TextBox.MaxLength rejects negative values.
        dtSecurity = drSecurity.DataSet.Tables(0)

        txtCompanyName.MaxLength = dtSecurity.Columns("CompanyName").MaxLength
        txtCompanyRegister.MaxLength = dtSecurity.Columns("CompanyRegister").MaxLength
        txtUserName.MaxLength = dtSecurity.Columns("RegisterUser").MaxLength
        txtUserEmail.MaxLength = dtSecurity.Columns("RegisterEmail").MaxLength
        txtUniqueKey.MaxLength = dtSecurity.Columns("RegisterUnique").MaxLength
        ' Eight characters per box matches the 8-character slices cut from the hash, so the four
        ' boxes hold 32 characters.
        txtKey1.MaxLength = 8
        txtKey2.MaxLength = 8
        txtKey3.MaxLength = 8
        txtKey4.MaxLength = 8

        dtSecurity = Nothing

    End Sub

    Private Sub pf_SaveRecord(Optional ByVal blnComplete As Boolean = False)
        Dim drRow As DataRow


        ' The new row is not part of the table until Rows.Add further down.
        drRow = drSecurity.DataSet.Tables(0).NewRow()

        Dim intCounter As Integer

        intCounter = 0

        ' Removes at most one earlier registration: the first row whose fifth column (index 4)
        ' equals sUniqueKey is marked deleted and the scan stops, so any later duplicates stay.
        Do While drSecurity.DataSet.Tables(0).Rows.Count > intCounter
            If drSecurity.DataSet.Tables(0).Rows(intCounter)(4).ToString() = sUniqueKey Then
                drSecurity.DataSet.Tables(0).Rows(intCounter).Delete()
                Exit Do
            End If
            intCounter = intCounter + 1
        Loop

        With drRow
            .Item("CompanyName") = txtCompanyName.Text
            .Item("CompanyRegister") = txtCompanyRegister.Text
            .Item("RegisterUser") = txtUserName.Text
            .Item("RegisterEmail") = txtUserEmail.Text
            .Item("RegisterUnique") = sUniqueKey
            .Item("ActivationKey") = txtUniqueKey.Text
            .Item("RegisterKey") = ""
            ' ProductID is the four key boxes joined with no separator, e.g. "aaaaaaaa" and so on
            ' give one 32-character string.
            .Item("ProductID") = txtKey1.Text & txtKey2.Text & txtKey3.Text & txtKey4.Text
            ' CInt throws on blank or non-numeric text; when called from BtnConfirmFinish_Click
            ' this is caught and the save stops without a message.
            .Item("EntityAllow") = CInt(txtEntityAllow.Text)
            ' A verified key always clears the trial flag; otherwise it follows chkDemo.
            If blnComplete = True Then
                .Item("TrialVersion") = False
            Else
                .Item("TrialVersion") = chkDemo.Checked
            End If

            If chkDemo.Checked = True Then
                ' For demo registrations ActivationKey holds the save time as text instead of the
                ' key box value set above.
                .Item("ActivationKey") = CStr(Now)
            End If

        End With
        drSecurity.DataSet.Tables(0).Rows.Add(drRow)

        ' Writes drSecurity with its schema to ExportPath, so the MaxLength values used by
        ' setMaxlength are kept in the file.
        drSecurity.WriteXml(ExportPath, XmlWriteMode.WriteSchema)

        GrpConfirmation.Visible = False
        GrpComplete.Visible = True
        GrpComplete.BackColor = Color.Transparent
        GrpComplete.Dock = DockStyle.Fill

        ' This must follow WriteXml, because CreateVersionTable reads back the file just written
        ' and adds the version table to it.
        Call CreateVersionTable()

    End Sub

    Public Sub BtnConfirmFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnConfirmFinish.Click
        Try
            ' Only a key that verifies is saved, with blnComplete True; an exception in
            ' verification or saving leaves the wizard where it is with no message.
            If pf_VerifyLicenseKey() = True Then
                Call pf_SaveRecord(True)
            Else
                MessageBox.Show("The product key is your provide is invalid " & vbNewLine & _
                "Please contact your application vendor for confirmation" & vbNewLine & "or log in to " & myApplicationProfile.CompanyWeb & " ", myApplicationProfile.CompanyName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            Exit Sub
        End Try

    End Sub

    Private Function pf_VerifyLicenseKey() As Boolean
        Try
            Dim sCheckValue As String = ""
            ' The value concatenates application code, activation text, unique key and entity
            ' count in this order; BtnSimulateKey_Click builds it identically, so its keys verify
            ' here.
            sCheckValue = myApplicationProfile.ApplicationCode & txtUniqueKey.Text & sUniqueKey & txtEntityAllow.Text

            ' The typed key is the four boxes concatenated and is checked against an MD5 hash of
            ' the value.
            If clsEncryption.SimpleHash.VerifyHash(sCheckValue, "MD5", txtKey1.Text & txtKey2.Text & txtKey3.Text & txtKey4.Text) = True Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ' Exit Function inside Catch returns the Boolean default, False, so any error counts
            ' as an invalid key.
            Exit Function
        End Try
    End Function

    Private Sub BtnSimulateKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSimulateKey.Click
        Dim sCheckValue As String = ""
        Dim sHashKey As String
        sCheckValue = myApplicationProfile.ApplicationCode & txtUniqueKey.Text & sUniqueKey & txtEntityAllow.Text

        sHashKey = clsEncryption.SimpleHash.ComputeHash(sCheckValue, "MD5", Nothing)

        ' Splits the hash into characters 1-8, 9-16, 17-24 and 25-32; a shorter hash leaves later
        ' boxes short or empty, and characters past 32 are dropped.
        txtKey1.Text = Mid(sHashKey, 1, 8)
        txtKey2.Text = Mid(sHashKey, 9, 8)
        txtKey3.Text = Mid(sHashKey, 17, 8)
        txtKey4.Text = Mid(sHashKey, 25, 8)
    End Sub

    Private Sub BtnCompleteFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCompleteFinish.Click
        ' Finishing relaunches the application after registration is saved.
        Application.Restart()
    End Sub

    Private Sub BtnCheckKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCheckKey.Click
        Call pf_VerifyLicenseKey()
    End Sub

    Private Sub BtnWebNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnWebNext.Click
        GrpWebService.Visible = False
        ' Moves from the web step to confirmation.
        GrpConfirmation.BackColor = Color.Transparent
        GrpConfirmation.Dock = DockStyle.Fill
        GrpConfirmation.Visible = True

    End Sub

    Private Sub BtnGrpConfirmationBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnGrpConfirmationBack.Click
        ' Going back from confirmation reuses the user-info Next handler to show the activation
        ' choices again.
        btnUserNext_Click(sender, e)
    End Sub

    Private Sub BtnGrpActivationOptionBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnGrpActivationOptionBack.Click
        ' Going back from activation options returns to the user details step and hides the later
        ' panels.
        GrpUserInfo.Visible = True
        GrpWebService.Visible = False
        GrpConfirmation.Visible = False
        GrpActivationOption.Visible = False
        GrpUserInfo.BackColor = Color.Transparent
        GrpUserInfo.Dock = DockStyle.Fill
    End Sub

    Private Sub BtnWebPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnWebPrevious.Click
        btnUserNext_Click(sender, e)
    End Sub

    Private Sub btnUserback_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUserback.Click
        ' Leaving the first step exits the application with nothing saved.
        Application.Exit()
    End Sub

    Private Sub btnCompleteDemo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCompleteDemo.Click
        Application.Restart()
    End Sub

    Private Sub CreateVersionTable()
        Try
            Dim colVersion As DataColumn
            Dim ds As New DataSet
            ' Reads the file pf_SaveRecord just wrote; a missing file or a read error is caught
            ' and no version table is added.
            Dim fs As New FileStream(ExportPath, FileMode.Open)
            ds.ReadXml(fs)

            fs.Close()


            ' drSecurity is reassigned to the new M_Version table, so after this call it no longer
            ' refers to the registration table.
            drSecurity = New DataTable("M_Version")

            '// Create DataColumn objects of data types.
            colVersion = New DataColumn("Version", GetType(System.String))

            '// Add columns to the DataTable.
            drSecurity.Columns.Add(colVersion)

            Dim colPatchVersion As DataColumn


            colPatchVersion = New DataColumn("PatchVersion", GetType(System.String))

            '// Add columns to the DataTable.
            drSecurity.Columns.Add(colPatchVersion)

            Dim drRow As DataRow
            drRow = drSecurity.NewRow()

            ' One row records DetVer and patchVer, both as strings.
            drRow("Version") = DetVer
            drRow("PatchVersion") = patchVer

            drSecurity.Rows.Add(drRow)

            ' If the DataSet already holds a table named M_Version, Add throws, and the catch
            ' leaves the file as pf_SaveRecord wrote it.
            ds.Tables.Add(drSecurity)

            ' Rewrites ExportPath with the registration data, the version table and the schema.
            ds.WriteXml(ExportPath, XmlWriteMode.WriteSchema)

        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

    Private Sub chkSupport_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSupport.CheckedChanged
        ' Ticking one option unticks the other two; the handlers fired by those changes do
        ' nothing, since they act only when Checked is True, so no loop occurs.
        If chkSupport.Checked = True Then
            chkDemo.Checked = False
            chkOnline.Checked = False
        End If
    End Sub

    Private Sub chkDemo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDemo.CheckedChanged
        If chkDemo.Checked = True Then
            chkSupport.Checked = False
            chkOnline.Checked = False
        End If
    End Sub

    Private Sub chkOnline_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOnline.CheckedChanged
        If chkOnline.Checked = True Then
            chkDemo.Checked = False
            chkSupport.Checked = False
        End If
    End Sub

    Private Sub GrpComplete_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrpComplete.Enter

    End Sub

    Private Sub PictureBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.Click

    End Sub
End Class

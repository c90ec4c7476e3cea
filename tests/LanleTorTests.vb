Imports System.IO
Imports LanleTor
Imports LanleTor.globalModule

' Each test starts behind the licence check: it copies the two data files shipped beside the program
' (no record for this machine) to a folder of its own and runs the check on them as m_Main does.
Public Class LanleTorTests
    Implements IDisposable
    ''' <summary>
    ''' A random folder under the temp path, unique to each test instance; Dispose deletes it with
    ''' everything in it.
    ''' </summary>
    Private ReadOnly mDir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    ''' <summary>
    ''' Every MDI host Start creates, so Dispose can dispose them.
    ''' </summary>
    Private ReadOnly mForms As New List(Of Form)

    Public Sub New()
        Directory.CreateDirectory(mDir)
        For Each sName As String In {"CompanyProfile.xml", "License.xml"}
            ' The shipped files are copied, so tests only ever change their own copies.
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, sName), Path.Combine(mDir, sName))
        Next
    End Sub

    <Fact>
    Public Sub MainWindowOnAMachineWithNoRecordShowsTheWizard()
        Using main As New m_Main
            main.Show()
            ' On this machine the licence file holds no record, so the main window opens the
            ' wizard as an MDI child on its introduction page.
            Dim w As m_RegisterApplication = Wizard(main)
            Assert.NotNull(w)
            Assert.True(w.WizardIntro.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub AboutBoxShowsTheProfile()
        Using main As New m_Main
            main.Show()
            main.mnuAbout.PerformClick()
            ' Single asserts that exactly one about box opened as an MDI child.
            Dim about As m_AboutBox = main.MdiChildren.OfType(Of m_AboutBox)().Single()
            Assert.Equal("DralaNor", about.lblCompany.Text)
            Assert.Equal("http://localhost/", about.lblWeb.Text)
            Assert.Equal("support@localhost", about.lblEmail.Text)
            ' The version label is built from DetVer and patchVer joined by a dot.
            Assert.Equal("Version " & DetVer & "." & patchVer, about.lblVersion.Text)
        End Using
    End Sub

    <Fact>
    Public Sub CompanyPageRefusesAnEmptyCompanyName()
        Dim w As m_RegisterApplication = Wizard(Start())
        ' The first Next leaves the introduction; the second finds the name empty, so the wizard
        ' stays on the company page and sets the error.
        ClickNext(w)
        ClickNext(w)
        Assert.True(w.WizardCompany.Visible)
        Assert.Equal("Please enter the company name.", w.ErrorProvider.GetError(w.txtCompanyName))
    End Sub

    <Fact>
    Public Sub ActivationWithoutProductIdGoesBackToTheCompanyPage()
        Dim w As m_RegisterApplication = ToActivation(Start(), "")
        ' An empty product ID gets past the company page but is caught on the activation page,
        ' which sends the wizard back to the company page.
        ClickNext(w)
        Assert.True(w.WizardCompany.Visible)
        Assert.Equal("Please enter the product ID.", w.ErrorProvider.GetError(w.txtUniqueKey))
    End Sub

    <Fact>
    Public Sub DemoWritesATrialRecordAndTheNextStartPassesAsTrial()
        Dim w As m_RegisterApplication = ToActivation(Start())
        w.chkDemo.Checked = True
        ClickNext(w)
        Assert.True(w.WizardFinalize.Visible AndAlso w.lblDemo.Visible)

        Dim ds As DataSet = ReadLicence()
        ' Single asserts that the demo wrote exactly one record, keyed by this machine's
        ' sUniqueKey.
        Dim rec As DataRow = ds.Tables("M_SecurityInformation").Rows.Cast(Of DataRow).Single()
        Assert.Equal(sUniqueKey, rec("RegisterUnique"))
        Assert.Equal("Acme", rec("CompanyName"))
        Assert.True(CBool(rec("TrialVersion")))
        Assert.Equal(DetVer, ds.Tables("M_Version").Rows(0)("Version"))

        Dim bPassed As Boolean
        ' A second Start opens fresh streams on the same files, so it reads the record just
        ' written; passing as a trial leaves no wizard among the host's children.
        Dim frm As Form = Start(bPassed)
        Assert.True(bPassed)
        Assert.True(myLicenseStructure.TrialVersion)
        Assert.Empty(frm.MdiChildren)
    End Sub

    <Fact>
    Public Sub TrialOlderThan30DaysBringsTheWizardBackWithoutTheDemoChoice()
        Dim ds As DataSet = ReadLicence(Path.Combine(mDir, "License.xml"))
        ' A trial record for this machine, started 31 days ago, is appended to the copied licence
        ' before the check runs.
        ds.Tables(0).Rows.Add("Acme", "", "", "", New clsSecurity().gf_LoadUniqueKey(), "", "", CStr(Now.AddDays(-31)), 0, True)
        ds.WriteXml(Path.Combine(mDir, "License.xml"), XmlWriteMode.WriteSchema)

        Dim bPassed As Boolean = True
        Dim w As m_RegisterApplication = ToActivation(Start(bPassed))
        Assert.False(bPassed)
        Assert.True(w.WizardActivation.Visible)
        ' An expired trial hides the demo choice but still offers online activation.
        Assert.False(w.chkDemo.Visible)
        Assert.True(w.chkOnline.Visible)
    End Sub

    <Fact>
    Public Sub OnlineActivationIsRefusedThroughTheStandInAndTheWizardStays()
        Dim w As m_RegisterApplication = ToActivation(Start())
        ' Online activation is checked by default, so Next tries it straight away.
        Assert.True(w.chkOnline.Checked)
        Assert.StartsWith("INVALID:", ClickNextReadMessage(w))
        Assert.True(w.WizardActivation.Visible)
        ' A refused activation stays on the activation page and writes nothing into the key box.
        Assert.Equal("", w.txtKey1.Text)
    End Sub

    <Fact>
    Public Sub SupportShowsProductAndMachineIdAndConfirmRefusesEmptyAndWrongKeys()
        Dim w As m_RegisterApplication = ToActivation(Start())
        w.chkSupport.Checked = True
        ClickNext(w)
        Assert.True(w.WizardConfirm.Visible)
        ' The support page shows the product ID and the machine key joined by " - ".
        Assert.Equal("PRODUCT-1 - " & sUniqueKey, w.txtProductKey.Text)

        ClickNext(w)
        Assert.Equal("Please enter the licence key.", w.ErrorProvider.GetError(w.txtKey1))
        ' Four well-formed but wrong key parts get past the empty check; the mismatch is then
        ' reported on the last part.
        For Each txt As TextBox In {w.txtKey1, w.txtKey2, w.txtKey3, w.txtKey4}
            txt.Text = "AAAAAAAA"
        Next
        ClickNext(w)
        Assert.True(w.WizardConfirm.Visible)
        Assert.Equal("The licence key does not match this product ID and machine.", w.ErrorProvider.GetError(w.txtKey4))
        ' A refused key writes no record to the licence file.
        Assert.Empty(ReadLicence().Tables("M_SecurityInformation").Rows)
    End Sub

    ''' <summary>
    ''' Sets the module's shared cInfo, ExportPath and fs to the copied files, then runs the check
    ''' with a new MDI host; the check's result comes back through bPassed.
    ''' </summary>
    Private Function Start(Optional ByRef bPassed As Boolean = False) As Form
        Dim frm As New Form With {.IsMdiContainer = True, .ClientSize = New Size(1000, 640)}
        mForms.Add(frm)
        frm.Show()
        cInfo = New FileStream(Path.Combine(mDir, "CompanyProfile.xml"), FileMode.Open)
        ExportPath = Path.Combine(mDir, "License.xml")
        fs = New FileStream(ExportPath, FileMode.Open)
        bPassed = New clsSecurity().gf_LoadSecurity(frm)
        Return frm
    End Function

    Private Shared Function Wizard(ByVal frm As Form) As m_RegisterApplication
        ' Nothing when the check opened no wizard; more than one wizard throws.
        Return frm.MdiChildren.OfType(Of m_RegisterApplication)().SingleOrDefault()
    End Function

    Private Shared Sub ClickNext(ByVal w As m_RegisterApplication)
        ' The Next button is found anywhere under WizardStep0, however deeply it is nested.
        CType(w.WizardStep0.Controls.Find("btnNext", True)(0), Button).PerformClick()
    End Sub

    ' From the introduction, fills the company page and goes on to the activation page.
    Private Shared Function ToActivation(ByVal frm As Form, Optional ByVal sProduct As String = "PRODUCT-1") As m_RegisterApplication
        Dim w As m_RegisterApplication = Wizard(frm)
        ClickNext(w)
        w.txtCompanyName.Text = "Acme"
        w.txtUniqueKey.Text = sProduct
        ClickNext(w)
        Return w
    End Function

    ' Clicks Next, closes the message box it shows and hands back the box's text.
    Private Shared Function ClickNextReadMessage(ByVal w As m_RegisterApplication) As String
        Dim sText As String = Nothing
        ' The timer ticks inside the message box's modal loop; it takes the box's text and closes
        ' it, so ClickNext can return. Using disposes the timer once ClickNext has returned.
        Using tmr As New Timer With {.Interval = 100}
            AddHandler tmr.Tick, Sub()
                                     Dim box As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
                                     If box Is Nothing Then Exit Sub
                                     sText = MessageText(box)
                                     box.Close()
                                 End Sub
            tmr.Start()
            ClickNext(w)
        End Using
        Return sText
    End Function

    Private Function ReadLicence(Optional ByVal sPath As String = Nothing) As DataSet
        Dim ds As New DataSet
        ' With no path given, reads the licence file that Start pointed ExportPath at.
        ds.ReadXml(If(sPath, ExportPath))
        Return ds
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each frm As Form In mForms
            frm.Dispose()
        Next
        ' Deletes the copied files together with anything the tests wrote beside them.
        Directory.Delete(mDir, True)
    End Sub
End Class

Imports DrateTix.UI.Wizard

Public Class WizardTests

    <Fact>
    Public Sub NextStaysWhenNotValidatingAndShowsTheRedirectedPage()
        Using frm As New Form, wiz As New Wizard, pageA As New WizardPage, pageB As New WizardPage, pageC As New WizardPage
            Dim shown As WizardPage = Nothing, valid As Boolean = False
            ' Runs on each Next press from pageA: it checks the wizard offers pageB as the next
            ' page, then sets IsValidating from valid and redirects the target to pageC.
            AddHandler pageA.CloseFromNext, Sub(s, e)
                                                 Assert.Same(pageB, e.Page)
                                                 pageA.IsValidating = valid
                                                 e.Page = pageC
                                             End Sub
            ' shown records whether pageC's ShowFromNext fired, so the test can tell a real move
            ' from a stay.
            AddHandler pageC.ShowFromNext, Sub(s, e) shown = pageC
            For Each p As WizardPage In {pageA, pageB, pageC}
                p.Dock = DockStyle.Fill
            Next
            wiz.Dock = DockStyle.Fill
            wiz.Pages.AddRange(New WizardPage() {pageA, pageB, pageC})
            frm.Controls.Add(wiz)
            frm.Show()
            Dim btnNext As Button = wiz.Controls.Find("btnNext", True)(0)
            Dim btnBack As Button = wiz.Controls.Find("btnBack", True)(0)
            Assert.True(pageA.Visible AndAlso Not pageB.Visible AndAlso Not pageC.Visible)

            ' valid is still False, so IsValidating is False and the wizard keeps pageA without
            ' raising pageC's ShowFromNext.
            btnNext.PerformClick()
            Assert.True(pageA.Visible)
            Assert.Null(shown)

            valid = True
            ' IsValidating is now True, so the redirect takes effect and pageB is skipped.
            btnNext.PerformClick()
            Assert.True(pageC.Visible AndAlso Not pageA.Visible AndAlso Not pageB.Visible)
            Assert.Same(pageC, shown)

            ' Back from pageC lands on pageB, the page before it in Pages, not pageA where the
            ' user came from.
            btnBack.PerformClick()
            Assert.True(pageB.Visible AndAlso Not pageC.Visible)
        End Using
    End Sub
End Class

Imports System.Reflection
Imports VbPowerPack

Public Class ControlsTests

    Private Shared Sub Click(ByVal c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub ToolbarShowsHidesDisablesAndRaisesItsButtons()
        Using frm As New Form, tb As New DrateTix.DralaNor_Toolbar
            frm.Controls.Add(tb)
            frm.Show()
            Dim pn As Control = tb.Controls("pnToolbar")
            Dim buttons = pn.Controls.OfType(Of ImageButton)().ToList()
            Assert.Equal(12, buttons.Count)
            Assert.All(buttons, Sub(b)
                                    Assert.NotNull(b.NormalImage)
                                    Assert.NotEqual("", b.Text)
                                    Assert.True(b.Width > 0)
                                End Sub)

            tb.ShowDeleteButton = False
            tb.EnabledPrintButton = False
            Assert.Equal(0, pn.Controls("btnDelete").Width)
            Assert.False(pn.Controls("btnPrint").Enabled)
            tb.ShowDeleteButton = True
            Assert.Equal(56, pn.Controls("btnDelete").Width)

            Dim processed As Integer = 0
            AddHandler tb.ToolBarbtnProcess_Click, Sub() processed += 1
            Click(pn.Controls("btnProcess"))
            Assert.Equal(1, processed)
        End Using
    End Sub

    <Fact>
    Public Sub WizardHeaderShowsTitleAndDescriptionOnTheBlendedBanner()
        Using frm As New Form, hd As New DrateTix.UI.Wizard.Header
            hd.Title = "Register"
            hd.Description = "Enter your name."
            frm.Controls.Add(hd)
            frm.Show()
            Dim banner As BlendPanel = hd.Controls("pnlTop")
            Assert.Equal("Register", banner.Controls("lblTitle").Text)
            Assert.Equal("Enter your name.", banner.Controls("lblDescription").Text)
            Using bmp As New Bitmap(banner.Width, banner.Height)
                banner.DrawToBitmap(bmp, New Rectangle(Point.Empty, banner.Size))
                Assert.NotEqual(bmp.GetPixel(5, 2), bmp.GetPixel(5, banner.Height - 3))
            End Using
        End Using
    End Sub
End Class

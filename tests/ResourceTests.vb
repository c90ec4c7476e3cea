''' <summary>
''' Checks that resources load: a shown drop-down control's inner btnDropDown button carries an
''' image, and clsError, after its resources are initialised, returns the message for the nodata key
''' and a bracketed marker holding the key for an unknown one.
''' </summary>
Public Class ResourceTests

    <Fact>
    Public Sub DropDownShowsItsButtonImageFromTheResources()
        Using frm As New Form, dd As New DrateTix.Dralanor_DropDown
            frm.Controls.Add(dd)
            frm.Show()
            Dim btn As Button = dd.Controls("btnDropDown")
            Assert.NotNull(btn.Image)
            Assert.True(dd.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub ClsErrorReadsMessageByKey()
        DrateTix.clsError.resourcesError.InitializeResources()
        Dim err As New DrateTix.clsError
        Assert.Equal("There is no data.", err.gf_GetError("nodata"))
        Assert.Equal("[?:NoSuchKey]", err.gf_GetError("NoSuchKey"))
    End Sub
End Class

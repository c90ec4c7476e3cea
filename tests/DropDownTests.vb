Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.ComponentModel.Design
Imports DrateTix

' The late-bound picker form that Dralanor_DropDown opens: it answers with its own values.
Public Class PickerForm
    Inherits Form
    Public returnValueText As String
    Public returnValueTag As String
    Public parentFormSetting, returnObject, returnObject2, returnObject3, parentFormObject As Object
    Public Answer As String
    Public ShownAt As Point

    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
        MyBase.OnVisibleChanged(e)
        If Not Visible Then Exit Sub
        ShownAt = Location
        If Answer IsNot Nothing Then
            returnValueText = Answer
            returnValueTag = "T-" & Answer
            returnObject = New Object() {Answer}
        End If
        BeginInvoke(New MethodInvoker(AddressOf Close))
    End Sub
End Class

' Runs a form as a user meets it: in its own message loop, holding the X input focus that a
' window manager would give it, so that typed keys and SendKeys reach it under Xvfb.
Public Module UserSession
    <DllImport("libX11")> Private Function XOpenDisplay(ByVal name As IntPtr) As IntPtr
    End Function
    <DllImport("libX11")> Private Function XSetInputFocus(ByVal d As IntPtr, ByVal w As IntPtr, ByVal revert As Integer, ByVal time As IntPtr) As Integer
    End Function
    <DllImport("libX11")> Private Function XSync(ByVal d As IntPtr, ByVal discard As Boolean) As Integer
    End Function
    Private Display As IntPtr

    ' Shows frm modally and runs one step on each later turn of its loop; the first failure closes it
    ' and is thrown here.
    Public Sub RunSteps(ByVal frm As Form, ByVal ParamArray steps() As Action)
        Dim i As Integer = 0
        Dim failure As Exception = Nothing
        Dim t As New Timer With {.Interval = 150}
        AddHandler t.Tick, Sub()
                               Try
                                   If i < steps.Length Then steps(i)() : i += 1 Else frm.Close()
                               Catch ex As Exception
                                   failure = ex
                                   frm.Close()
                               End Try
                           End Sub
        AddHandler frm.Shown, Sub()
                                  If Display = IntPtr.Zero Then Display = XOpenDisplay(IntPtr.Zero)
                                  XSetInputFocus(Display, frm.Handle, 1, IntPtr.Zero)
                                  XSync(Display, False)
                                  t.Start()
                              End Sub
        frm.ShowDialog()
        t.Dispose()
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub
End Module

Public Class DropDownTests

    <Fact>
    Public Sub DropDownOpensPickerUnderTheBoxAndCopiesBack()
        Using frm As New Form, dd As New Dralanor_DropDown, picker As New PickerForm
            picker.StartPosition = FormStartPosition.Manual
            picker.Size = New Size(200, 100)
            frm.Controls.Add(dd)
            dd.Location = New Point(10, 30)
            frm.Show()
            dd.Tag = "old"
            picker.Answer = "Apple"
            dd.subForm = picker
            CType(dd.Controls("btnDropDown"), Button).PerformClick()
            Assert.Equal("Apple", dd.Text)
            Assert.Equal("T-Apple", dd.Tag)
            Assert.Equal("Apple", dd.returnObject(0))
            Dim txt As Control = dd.Controls("txtDropDown")
            Assert.True(picker.ShownAt.Y > txt.PointToScreen(Point.Empty).Y)

            ' An empty answer keeps what the box held.
            picker.Answer = Nothing
            CType(dd.Controls("btnDropDown"), Button).PerformClick()
            Assert.Equal("Apple", dd.Text)
        End Using
    End Sub

    <Fact>
    Public Sub DropDownWithoutButtonFiltersKeysByDataTypeAndLength()
        Using frm As New Form, dd As New Dralanor_DropDown
            frm.Controls.Add(dd)
            dd.VisibleDropDownButton = False
            Dim txt As TextBox = dd.Controls("txtDropDown")
            RunSteps(frm,
                Sub()
                    txt.Focus()
                    dd.DataType = Dralanor_DropDown.intDataType.Integer
                    SendKeys.Send("1a-2")
                End Sub,
                Sub()
                    Assert.Equal("12", dd.Text)
                    txt.Text = ""
                    dd.DataType = Dralanor_DropDown.intDataType.Decimal
                    dd.DecimalPoint = 2
                    SendKeys.Send(".5x.678")
                End Sub,
                Sub()
                    Assert.Equal("0.56", dd.Text)
                    txt.Text = ""
                    dd.DataType = Dralanor_DropDown.intDataType.String
                    dd.MaxLength = "4"
                    SendKeys.Send("abcdef")
                End Sub,
                Sub() Assert.Equal("abcd", dd.Text))
        End Using
    End Sub

    <Fact>
    Public Sub ClsExtendTrimsTrailingDecimalZeros()
        Assert.Equal("12.5", clsExtend.gf_NumBoxFormatNumber(CObj("12.500")))
        Assert.Equal("12", clsExtend.gf_NumBoxFormatNumber(CObj("12.000")))
        Assert.Equal("0", clsExtend.gf_NumBoxFormatNumber(CObj("x.1")))

        Dim tb As New TextBox With {.Text = "1234.5600"}
        clsExtend.gf_NumBoxFormatNumber(tb, 4, True)
        Assert.Equal("1,234.56", tb.Text)
        Dim dp As Integer = 4
        tb.Text = "7.10"
        clsExtend.gf_NumBoxFormatNumber(tb, dp, False)
        Assert.Equal(1, dp)
        Assert.Equal("7.10", tb.Text)
    End Sub

    <Fact>
    Public Sub DropDownPanelOpensAndFoldsFromItsButton()
        Using frm As New Form, ddp As New Dralanor_DropDownPanel
            ddp.HeaderWidth = 120
            ddp.PanelSize = New Size(200, 80)
            frm.Controls.Add(ddp)
            frm.Show()
            Assert.Equal(New Size(120, 21), ddp.Size)
            Dim click As New MouseEventArgs(MouseButtons.Left, 1, 110, 10, 0)
            Dim onClick As MethodInfo = GetType(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance)
            onClick.Invoke(ddp, New Object() {click})
            Assert.True(ddp.IsOpen)
            Assert.Equal(New Size(200, 101), ddp.Size)
            ' A click on the header text does nothing.
            onClick.Invoke(ddp, New Object() {New MouseEventArgs(MouseButtons.Left, 1, 20, 10, 0)})
            Assert.True(ddp.IsOpen)
            onClick.Invoke(ddp, New Object() {click})
            Assert.Equal(New Size(120, 21), ddp.Size)
        End Using
    End Sub

    <Fact>
    Public Sub DesignerSmartTagSetsThePanelsPropertiesByName()
        Using surface As New DesignSurface(GetType(Form))
            Dim host As IDesignerHost = surface.GetService(GetType(IDesignerHost))
            Dim ddp As Dralanor_DropDownPanel = host.CreateComponent(GetType(Dralanor_DropDownPanel))
            Dim designer As ComponentDesigner = host.GetDesigner(ddp)
            Dim list As DDPActionList = designer.ActionLists(0)
            For Each item As Object In list.GetSortedActionItems()
                Dim pi As DesignerActionPropertyItem = TryCast(item, DesignerActionPropertyItem)
                ' HeaderWidth also refreshes the smart-tag panel, which Mono's designer service lacks.
                If pi IsNot Nothing AndAlso pi.MemberName <> "HeaderWidth" Then
                    Dim p As PropertyInfo = GetType(DDPActionList).GetProperty(pi.MemberName)
                    p.SetValue(list, p.GetValue(list))
                End If
            Next
            list.ButtonShape = Dralanor_DropDownPanel.eButtonShape.Square
            Assert.Equal(Dralanor_DropDownPanel.eButtonShape.Square, ddp.ButtonShape)
        End Using
    End Sub
End Class

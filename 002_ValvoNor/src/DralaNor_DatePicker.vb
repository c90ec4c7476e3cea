''' <summary>
''' Extends DateTimePicker so Enter moves between the date fields and then out of the control.
''' iStartKey counts Enter presses, and Leave resets it. Starting from 0, the first two presses send
''' only Right, and the third also sends Tab and resets the count.
''' </summary>
Public Class DralaNor_DatePicker
    Inherits System.Windows.Forms.DateTimePicker

    Private iStartKey As Integer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' Only Enter is intercepted. Returning True marks it as handled, so the picker never
        ' processes it itself; all other keys go to the base class.
        If msg.WParam.ToInt32 = CInt(Keys.Enter) Then

            If iStartKey >= 2 Then
                Windows.Forms.SendKeys.Send("{RIGHT}")
                Windows.Forms.SendKeys.Send("{Tab}")
                iStartKey = 0
            Else
                SendKeys.Send("{RIGHT}")
                iStartKey = iStartKey + 1
            End If

            Return True
        Else
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If

    End Function

    Private Sub OnLeaveControl(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave

        ' Resetting here means that coming back into the control starts again at the first field
        ' count.
        iStartKey = 0

    End Sub


End Class

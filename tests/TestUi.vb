Imports System.Data.SqlClient
Imports System.Reflection

' What the tests do to forms as a user or a message would.
Module TestUi
    ' The tests' database, through the SQL Server stand-in (stubs/TdsServer on 127.0.0.1,1433).
    Public Const Conn As String = "Data Source=127.0.0.1,1433;Initial Catalog=lookuptest;User ID=lookup;Password=lookup"

    ' Runs each statement in turn, as a fixture's setup.
    Sub RunSql(ByVal ParamArray statements As String())
        Using cn As New SqlConnection(Conn)
            cn.Open()
            For Each stmt As String In statements
                Using cmd As New SqlCommand(stmt, cn)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    ' Xvfb has no window manager: xdotool gives a form the input focus that a desktop would give it,
    ' so that keys sent with SendKeys reach it.
    Sub GiveFocus(frm As Form)
        ' A menu that an earlier test showed keeps Mono's keyboard capture after its form is disposed
        ' (Mono lets go of it only when the menu is dismissed), and Mono's message loop hands every
        ' key to the captured menu: let go of it before the keys come.
        GetType(Application).GetProperty("KeyboardCapture", BindingFlags.Static Or BindingFlags.NonPublic).SetValue(Nothing, Nothing)
        For i As Integer = 1 To 40
            Process.Start("xdotool", "windowfocus " & frm.Handle.ToInt64()).WaitForExit()
            Application.DoEvents()
            If frm.ContainsFocus Then Exit Sub
            Threading.Thread.Sleep(25)
        Next
    End Sub

    ' Raises a control's protected On... method (declared on type), as a mouse, key or focus
    ' message would.
    Sub Raise(ByVal target As Object, ByVal type As Type, ByVal method As String, ByVal arg As Object)
        type.GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {arg})
    End Sub

    ' The text of one of Mono's message boxes.
    Function MessageText(ByVal box As Form) As String
        Return box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)
    End Function
End Module

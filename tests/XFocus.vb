Imports System.Reflection

' Xvfb has no window manager: xdotool gives a form the input focus that a desktop would give it,
' so that keys sent with SendKeys reach it.
Module XFocus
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
End Module

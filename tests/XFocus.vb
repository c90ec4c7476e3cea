' Xvfb has no window manager: xdotool gives a form the input focus that a desktop would give it,
' so that keys sent with SendKeys reach it.
Module XFocus
    Sub GiveFocus(frm As Form)
        For i As Integer = 1 To 40
            Process.Start("xdotool", "windowfocus " & frm.Handle.ToInt64()).WaitForExit()
            Application.DoEvents()
            If frm.ContainsFocus Then Exit Sub
            Threading.Thread.Sleep(25)
        Next
    End Sub
End Module

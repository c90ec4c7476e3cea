Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            ' Startup form is the application's default m_Main instance.
            Me.MainForm = Global.LanleTor.m_Main
        End Sub
    End Class
End Namespace

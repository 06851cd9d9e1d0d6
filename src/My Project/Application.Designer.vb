Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.LangPackCleanup.LangPackCleanupForm
        End Sub
    End Class
End Namespace

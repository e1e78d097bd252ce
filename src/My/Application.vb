Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.ZalneLia.LoginForm
        End Sub
    End Class
End Namespace

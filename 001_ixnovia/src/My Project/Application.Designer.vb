Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.ixnovia.frmprincipal
        End Sub
    End Class
End Namespace

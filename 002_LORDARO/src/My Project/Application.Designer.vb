Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.LORDARO.frmprincipal
        End Sub
    End Class
End Namespace

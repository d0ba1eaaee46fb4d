''' <summary>
''' Shows the application's assembly version when loaded, and closes itself when btncerrar is
''' clicked.
''' </summary>
Public Class acercade
    Private Sub acercade_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblversion.Text = "Version: " & My.Application.Info.Version.ToString()
    End Sub

    Private Sub btncerrar_Click(sender As Object, e As EventArgs) Handles btncerrar.Click
        Me.Close()
    End Sub
End Class

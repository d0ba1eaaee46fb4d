''' <summary>
''' Takes a description and an owner choice, stores them in shared variables with the location
''' fields cleared, then opens frmprocesosubida modally.
''' </summary>
Public Class frmfichero
    Private Sub btncancelar_Click(sender As Object, e As EventArgs) Handles btncancelar.Click
        Close()
    End Sub

    Private Sub frmfichero_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim dc As New Dictionary(Of String, String)

        ' Key "0" is the unspecified-owner entry; selecting index 0 makes it the default.
        dc.Add("0", "-Sin especificar-")

        dc.Add(CStr(LnxUserId), lnxuser_display)

        CBPropietario.DataSource = New BindingSource(dc, Nothing)

        CBPropietario.DisplayMember = "Value"
        CBPropietario.ValueMember = "Key"

        CBPropietario.SelectedIndex = 0

        txtdescripcion.Select()
    End Sub

    Private Sub btnsubirsolofichero_Click(sender As Object, e As EventArgs) Handles btnsubirsolofichero.Click
        fichero_descripcion = txtdescripcion.Text
        fichero_idpropietario = CBPropietario.SelectedValue.ToString

        ' Blanking these keeps values from an earlier upload out of the shared variables.
        fichero_loc_module = ""
        fichero_loc_idlinea0 = ""
        fichero_loc_idlinea1 = ""
        fichero_loc_idlinea2 = ""
        fichero_loc_display = ""
        fichero_loc_publico = ""
        fichero_loc_idcat = ""

        frmprocesosubida.ShowDialog()


    End Sub

End Class

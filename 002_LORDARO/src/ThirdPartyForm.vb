' Lets the user search third parties on a remote server and pick one to attach a file to. Loading
' the form clears the grid, fills the owner combo with an unspecified entry and the current user,
' and prefills the description. A search posts form fields over HTTP, copies the XML reply into
' the main form's viewer and a temp file, then parses each tercero node into a six-column grid
' row. Accepting copies the selected row's ID, the description and the owner into the shared
' fichero_ variables, then opens the upload form modally.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Xml
Imports System.Xml.Serialization

Public Class ThirdPartyForm

    Private Sub ThirdPartyForm_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Resets the shared ready flag that btnAceptar_Click sets to 1 only when the grid has
        ' rows.
        modlordaro.varlisto = 0

        ' Pressing Enter anywhere on the form runs the search.
        Me.AcceptButton = Me.btnbuscatercero

        LimpiaRejillaTerceros()

        ' Keys are owner IDs and values are display text; because ValueMember is Key, the chosen
        ' key ("0" for unspecified) becomes fichero_idpropietario on accept.
        Dim sourceCombo As New Dictionary(Of String, String)()
        sourceCombo.Add("0", "-Sin especificar-")
        sourceCombo.Add(LnxUserId, lnxuser_display)
        Me.CBPropietario.DataSource = New BindingSource(sourceCombo, Nothing)
        Me.CBPropietario.DisplayMember = "Value"
        Me.CBPropietario.ValueMember = "Key"
        Me.CBPropietario.SelectedIndex = 0

        txttercero.Select()
        txtdescripcion.Text = varFecha + " " + varAsunto

    End Sub

    Private Sub LimpiaRejillaTerceros()

        ' Runs before every search so earlier results never mix with new ones; the column order
        ' must match the row array built in the search loop.
        DataGridView1.RowCount = 0
        DataGridView1.ColumnCount = 6

        DataGridView1.Columns(0).Name = "ID"
        ' The ID column is kept at its narrowest; cell 0 still holds the ID for acceptance.
        DataGridView1.Columns(0).Width = DataGridView1.Columns(0).MinimumWidth
        DataGridView1.Columns(1).Name = "Cli"
        DataGridView1.Columns(1).Width = 50
        DataGridView1.Columns(2).Name = "Pro"
        DataGridView1.Columns(2).Width = 50
        DataGridView1.Columns(3).Name = "Razon Social"
        DataGridView1.Columns(3).Width = 150
        DataGridView1.Columns(4).Name = "Nombre Comercial"
        DataGridView1.Columns(4).Width = 150
        DataGridView1.Columns(5).Name = "NIF"
        DataGridView1.Columns(5).Width = 75

    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub

    Private Sub btnbuscatercero_Click(sender As Object, e As EventArgs) Handles btnbuscatercero.Click

        LimpiaRejillaTerceros()

        Dim xmlRespuesta As New XmlDocument

        Dim result As String
        Dim cookieJar As New CookieContainer()

        ' Escaping the user name and the search text keeps a & or = in them from splitting the form fields.
        Dim postData As String = "lnx_username=" + Uri.EscapeDataString(slnxusername) + "&lnx_password=" + slnxpassword + "&lnx_module=terceros&lnx_cmd=tercerosallsearch&lnx_search=" + Uri.EscapeDataString(txttercero.Text)

        Dim encoding As New System.Text.UTF8Encoding
        Dim byteData() As Byte = encoding.GetBytes(postData)

        ' HTTP credentials are added only when surlusername is non-empty, and they are separate
        ' from the lnx_ login fields sent in the body.
        Dim postReq As HttpWebRequest = DirectCast(WebRequest.Create(UrlXml), HttpWebRequest)

        If surlusername <> "" Then
            postReq.Credentials = New NetworkCredential(surlusername, surlpassword)
        End If

        postReq.Method = "POST"
        postReq.KeepAlive = True
        postReq.CookieContainer = cookieJar
        postReq.ContentType = "application/x-www-form-urlencoded"
        postReq.Referer = UrlXml
        postReq.UserAgent = "Mozilla/5.0 (Windows; U; Windows NT 6.1; ru; rv:1.9.2.3) Gecko/20100401 Firefox/4.0 (.NET CLR 3.5.30729)"
        ' The length is the UTF-8 byte count rather than the character count, so an "ñ" in the
        ' search text counts as 2 bytes.
        postReq.ContentLength = byteData.Length
        Dim postreqstream As Stream = postReq.GetRequestStream()
        postreqstream.Write(byteData, 0, byteData.Length)
        postreqstream.Close()


        Dim postresponse As HttpWebResponse
        ' An HTTP error status makes GetResponse throw, which ends the handler before any row is
        ' added.
        postresponse = DirectCast(postReq.GetResponse(), HttpWebResponse)
        cookieJar.Add(postresponse.Cookies)


        Dim postreqreader As New StreamReader(postresponse.GetResponseStream())
        result = postreqreader.ReadToEnd
        postresponse.Close()

        Dim streamWriter As StreamWriter

        ' The viewer text is what gets written to disk and parsed below, so the main form shows
        ' exactly the reply that was used.
        frmprincipal.txtXMLviewer.Text = result

        Dim varXMLtemp As String = Application.StartupPath + "\temp\temporal.xml"
        ' Overwrites the same file on every search and needs the temp folder under the startup
        ' path to exist.
        streamWriter = New StreamWriter(varXMLtemp)
        streamWriter.Write(frmprincipal.txtXMLviewer.Text)
        streamWriter.Close()

        xmlRespuesta.LoadXml(frmprincipal.txtXMLviewer.Text)

        Dim xnListTerceros As XmlNodeList
        ' If no node matches, the grid simply stays empty; a tercero missing any of the six
        ' children makes SelectSingleNode return Nothing and the InnerText call throw.
        xnListTerceros = xmlRespuesta.DocumentElement.SelectNodes("/lnxgest/output/tercero")
        For Each xn As XmlNode In xnListTerceros

            Dim tercero_id As String
            Dim tercero_codcli As String
            Dim tercero_codpro As String
            Dim tercero_razonsocial As String
            Dim tercero_nomcomercial As String
            Dim tercero_nif As String

            tercero_id = xn.SelectSingleNode("id").InnerText
            tercero_codcli = xn.SelectSingleNode("codcli").InnerText
            tercero_codpro = xn.SelectSingleNode("codpro").InnerText
            tercero_razonsocial = xn.SelectSingleNode("razonsocial").InnerText
            tercero_nomcomercial = xn.SelectSingleNode("nomcomercial").InnerText
            tercero_nif = xn.SelectSingleNode("nif").InnerText

            Dim row As String() = New String() {tercero_id, tercero_codcli, tercero_codpro, tercero_razonsocial, tercero_nomcomercial, tercero_nif}
            DataGridView1.Rows.Add(row)

        Next

    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click

        If DataGridView1.Rows.Count > 0 Then
            varlisto = 1
        Else
            varlisto = 0
        End If

        If (varlisto = 1) Then

            ' Cell 0 holds the ID as a string and is converted for the numeric comparison, so "15"
            ' passes while "0" shows the message.
            If DataGridView1.Rows.Count > 0 And DataGridView1.CurrentRow.Cells(0).Value > 0 Then

                fichero_descripcion = txtdescripcion.Text
                fichero_idpropietario = CBPropietario.SelectedValue.ToString
                fichero_loc_module = "terceros"
                fichero_loc_idlinea0 = DataGridView1.CurrentRow.Cells(0).Value
                ' For the terceros module only the first location ID is used; the others, the
                ' public flag and the category are fixed at "0".
                fichero_loc_idlinea1 = "0"
                fichero_loc_idlinea2 = "0"
                fichero_loc_display = txtdescripcion.Text
                fichero_loc_publico = "0"
                fichero_loc_idcat = "0"

                ' ShowDialog is modal, so this handler waits here until the upload form closes.
                frmprocesosubida.ShowDialog()

            Else
                MsgBox("Seleccione un tercero")
            End If

        End If

    End Sub
End Class

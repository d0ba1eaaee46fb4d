' Lets the user attach a file either to an asset looked up by number or to a document found by a
' text search, then hands the choice to the upload dialog. On load it fills the owner combo,
' prefills the description from varFecha and varAsunto, and sets up the five-column grid. Leaving
' the asset-number box posts a showidactivo command to UrlXml. The search button posts
' documsearch. Each reply is copied into frmprincipal.txtXMLviewer and a temp file, then parsed
' from there. Both accept buttons fill the shared fichero_ values and open frmprocesosubida
' modally, gated by the shared flag varlisto.
Imports System.IO
Imports System.Xml
Imports System.Net

Public Class AssetDocumentsForm
    Private Sub AssetDocumentsForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' varlisto starts at 0 so Aceptar refuses an upload until CargaActivo finds a match;
        ' Button2 recomputes the same flag from the grid's row count.
        varlisto = 0
        '///////////////////////////////////////////////////////////////
        '// Establece la lista de propietarios
        Dim dicPropietarios As New Dictionary(Of String, String)

        ' Key "0" stands for no owner, and the key, not the text, becomes fichero_idpropietario;
        ' if LnxUserId were also "0", the next Add would throw ArgumentException for a duplicate
        ' key.
        dicPropietarios.Add("0", "-Sin especificar-")
        dicPropietarios.Add(LnxUserId, lnxuser_display)

        ' A BindingSource over a dictionary lists KeyValuePair items, which is why DisplayMember
        ' and ValueMember name "Value" and "Key".
        Me.CBPropietario.DataSource = New BindingSource(dicPropietarios, Nothing)
        Me.CBPropietario.DisplayMember = "Value"
        Me.CBPropietario.ValueMember = "Key"

        Me.CBPropietario.SelectedIndex = 0  ' The first one in collection, even if not alphabetically sorted.
        '///////////////////////////////////////////////////////////////

        txtdescripcion.Text = varFecha & " " & varAsunto
        LimpiaRejillaDocum()

    End Sub

    ''' <summary>
    ''' Empties the grid and redefines its columns; it runs on load and before each search so old
    ''' results never mix with new ones, and column 0 holds the id that Button2 reads.
    ''' </summary>
    Private Sub LimpiaRejillaDocum()
        DGVDocumentacion.RowCount = 0
        DGVDocumentacion.ColumnCount = 5

        DGVDocumentacion.Columns(0).Name = "ID"
        DGVDocumentacion.Columns(0).Width = 50
        DGVDocumentacion.Columns(1).Name = "Tercero"
        DGVDocumentacion.Columns(1).Width = 100
        DGVDocumentacion.Columns(2).Name = "Documentación"
        DGVDocumentacion.Columns(2).Width = 150
        DGVDocumentacion.Columns(3).Name = "Modificado"
        DGVDocumentacion.Columns(3).Width = 100
        DGVDocumentacion.Columns(4).Name = "Categoria"
        DGVDocumentacion.Columns(4).Width = 100

    End Sub
    ''' <summary>
    ''' Looks up the asset number in txtidactivo on the server and fills the read-only fields. If
    ''' the response holds no activo node, the fields keep their previous values and varlisto is 0.
    ''' </summary>
    Private Sub CargaActivo()
        '//////////////////////////////////////////////////////////
        '// BUSCAR ACTIVOS
        '//////////////////////////////////////////////////////////
        Dim XMLlnxgest As XmlDocument = New XmlDocument
        Dim elemento As XmlElement

        Dim mycookie As New CookieContainer()
        Dim myRequest As HttpWebRequest
        Dim myResponse As HttpWebResponse

        Dim myData As String
        Dim enc As New System.Text.UTF8Encoding()

        ' The body is form-encoded fields: the login pair, module lnxit, command showidactivo and
        ' the asset number.
        myData =
        "lnx_username=" & Uri.EscapeDataString(slnxusername) & _
"&lnx_password=" & slnxpassword & _
"&lnx_module=lnxit" & _
"&lnx_cmd=showidactivo" & _
"&idactivo=" & txtidactivo.Text

        ' ContentLength must be the byte count, not the character count; in UTF-8 a character such
        ' as "ñ" takes two bytes.
        Dim data As Byte() = enc.GetBytes(myData)
        ' Estabelcemos la dirección del browser
        myRequest = CType(HttpWebRequest.Create(UrlXml), HttpWebRequest)
        ' HTTP credentials go only when a URL user name is configured; they are separate from the
        ' lnx_ login fields in the body.
        If (surlusername <> "") Then
            myRequest.Credentials = New NetworkCredential(surlusername, surlpassword)
        End If

        myRequest.Method = "POST"
        myRequest.KeepAlive = True
        ' Each call creates its own container, so cookies from this reply are dropped when the
        ' method ends and no session carries over to the next lookup.
        myRequest.CookieContainer = mycookie
        myRequest.ContentType = "application/x-www-form-urlencoded"
        myRequest.Referer = UrlXml
        myRequest.UserAgent = "Mozilla/5.0 (Windows; U; Windows NT 6.1; ru; rv:1.9.2.3) Gecko/20100401 Firefox/4.0 (.NET CLR 3.5.30729)"
        ' This must be set before GetRequestStream and must equal the bytes written below.
        myRequest.ContentLength = data.Length
        Dim newStream As Stream = myRequest.GetRequestStream()
        ' Send the data.
        newStream.Write(data, 0, data.Length)
        ' Closing the request stream completes the body, which GetResponse needs before it can
        ' send.
        newStream.Close()
        ' Leemos la respuesta
        myResponse = CType(myRequest.GetResponse(), HttpWebResponse)
        mycookie.Add(myResponse.Cookies)
        Dim sr As StreamReader = New StreamReader(myResponse.GetResponseStream())
        Dim result As String = sr.ReadToEnd()
        myResponse.Close()

        ' The raw reply is shown in the main form's viewer and parsed from that text, so what is
        ' parsed is what the viewer shows.
        frmprincipal.txtXMLviewer.Text = result
        'Write text
        Dim strFile As String = Application.StartupPath & "\temp" & "\temporal.xml"
        Dim sw As StreamWriter = New StreamWriter(strFile)
        sw.Write(frmprincipal.txtXMLviewer.Text)
        sw.Close()

        ' A reply that is not well-formed XML makes LoadXml throw XmlException, and nothing here
        ' catches it.
        XMLlnxgest.LoadXml(frmprincipal.txtXMLviewer.Text)

        '//////////////////////////////////////////////////////////
        'CARGA ACTIVO
        elemento = XMLlnxgest.DocumentElement
        Dim listadppal As XmlNodeList
        Dim nodo As XmlNode
        listadppal = elemento.SelectNodes("/lnxgest/output/activo")

        Dim varfcad() As String

        ' Reset before the loop so a failed lookup never keeps an earlier success.
        varlisto = 0
        For Each nodo In listadppal
            ' InnerText is a string compared with 0; late binding converts it to a number, so "12"
            ' passes, "0" takes the not-found branch, and non-numeric text throws. With several
            ' activo nodes, the last one decides the fields and the flag.
            If (nodo.SelectSingleNode("id").InnerText > 0) Then
                varlisto = 1
                txtactivo_tercero.Text = nodo.SelectSingleNode("label_tercero").InnerText
                txtactivo_contacto.Text = nodo.SelectSingleNode("label_contacto").InnerText
                txtactivo_codigo.Text = nodo.SelectSingleNode("codigo").InnerText
                txtactivo_nombre.Text = nodo.SelectSingleNode("nombre").InnerText
                txtactivo_tipo.Text = nodo.SelectSingleNode("label_contacto").InnerText

                txtactivo_estado.Text = nodo.SelectSingleNode("label_estado").InnerText
                txtactivo_tratamiento.Text = nodo.SelectSingleNode("label_tratarcomo").InnerText
                txtactivo_notas.Text = nodo.SelectSingleNode("notas").InnerText
                txtactivo_falta.Text = nodo.SelectSingleNode("falta").InnerText
                txtactivo_vencimiento.Text = nodo.SelectSingleNode("fcaducidad").InnerText

                ' Turns YYYY-MM-DD into DD/MM/YYYY. A value with fewer than two dashes, such as an
                ' empty date, is shown as it came.
                varfcad = txtactivo_falta.Text.Split("-"c)
                If varfcad.Length > 2 Then txtactivo_falta.Text = varfcad(2) & "/" & varfcad(1) & "/" & varfcad(0)
                varfcad = txtactivo_vencimiento.Text.Split("-"c)
                If varfcad.Length > 2 Then txtactivo_vencimiento.Text = varfcad(2) & "/" & varfcad(1) & "/" & varfcad(0)
            Else
                MsgBox("Activo no encontrado")
                varlisto = 0
                ' A not-found node clears all displayed fields, even values filled by an earlier
                ' node in the same reply.
                Activos_Limpiacampos()
            End If
        Next nodo

    End Sub
    ''' <summary>
    ''' Clears the ten read-only asset fields only; txtidactivo and varlisto are left as they are.
    ''' </summary>
    Private Sub Activos_Limpiacampos()
        txtactivo_tercero.Text = ""
        txtactivo_contacto.Text = ""
        txtactivo_codigo.Text = ""
        txtactivo_nombre.Text = ""
        txtactivo_tipo.Text = ""
        txtactivo_estado.Text = ""
        txtactivo_tratamiento.Text = ""
        txtactivo_notas.Text = ""
        txtactivo_falta.Text = ""
        txtactivo_vencimiento.Text = ""
    End Sub

    Private Sub txtidactivo_ValueChanged(sender As Object, e As EventArgs) Handles txtidactivo.ValueChanged

    End Sub

    Private Sub txtidactivo_LostFocus(sender As Object, e As EventArgs) Handles txtidactivo.LostFocus
        ' Runs on every focus loss, even if the number did not change, and waits on the network on
        ' the UI thread.
        CargaActivo()
    End Sub

    Private Sub txtactivo_notas_TextChanged(sender As Object, e As EventArgs) Handles txtactivo_notas.TextChanged

    End Sub

    Private Sub txtactivo_notas_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles txtactivo_notas.MouseDoubleClick
        ' Shows the full notes in a message box for text too long for the field; empty notes show
        ' nothing.
        If (txtactivo_notas.Text <> "") Then
            MsgBox(txtactivo_notas.Text)
        End If
    End Sub

    Private Sub btnactivo_Cancelar_Click(sender As Object, e As EventArgs) Handles btnactivo_Cancelar.Click
        Me.Close()
    End Sub

    Private Sub btnactivo_Aceptar_Click(sender As Object, e As EventArgs) Handles btnactivo_Aceptar.Click
        Dim resp As Object

        ' Set to 1 by a successful lookup, or by Button2 when the grid has rows, since both share
        ' the flag.
        If (varlisto = 1) Then
            If (Trim(txtdescripcion.Text) = "") Then
                resp = MsgBox("¿Desea subir el archivo sin descripción?", MsgBoxStyle.YesNo Or MsgBoxStyle.Information)
                If (resp = MsgBoxResult.No) Then
                    'NO puso descripcion, no subimos
                    txtdescripcion.Focus()
                    Exit Sub
                End If
            End If

            ' These shared values are set before the dialog opens; this path uses module
            ' "IT_ACTIVO" with the asset number as idlinea0, while Button2 uses "lnxit_docum" with
            ' the grid id.
            fichero_descripcion = txtdescripcion.Text
            ' SelectedValue is the dictionary key, so this is "0" or LnxUserId.
            fichero_idpropietario = Me.CBPropietario.SelectedValue.ToString

            fichero_loc_module = "IT_ACTIVO"
            fichero_loc_idlinea0 = txtidactivo.Text
            fichero_loc_idlinea1 = "0"
            fichero_loc_idlinea2 = "0"
            fichero_loc_display = txtdescripcion.Text
            fichero_loc_publico = "0"
            fichero_loc_idcat = "0"

            ' ShowDialog blocks until the upload form closes; this form then stays open.
            Call frmprocesosubida.ShowDialog()
            Return
        Else
            MsgBox("No se puede subir el archivo, seleccione un activo", MsgBoxStyle.Exclamation)
        End If

    End Sub

    Private Sub btndocum_busca_Click(sender As Object, e As EventArgs) Handles btndocum_busca.Click
        ' The grid is cleared before the request, so a failed or empty search leaves it empty.
        LimpiaRejillaDocum()
        '//////////////////////////////////////////////////////////
        '// BUSCAR DOCUMENTACION
        '//////////////////////////////////////////////////////////
        Dim XMLlnxgest As XmlDocument = New XmlDocument
        Dim elemento As XmlElement

        Dim mycookie As New CookieContainer()
        Dim myRequest As HttpWebRequest
        Dim myResponse As HttpWebResponse

        Dim myData As String
        Dim enc As New System.Text.UTF8Encoding()

        ' The search text is escaped so spaces or an ampersand in it cannot split the form body.
        myData =
        "lnx_username=" & Uri.EscapeDataString(slnxusername) & _
"&lnx_password=" & slnxpassword & _
"&lnx_module=lnxit" & _
"&lnx_cmd=documsearch" & _
"&lnx_search=" & Uri.EscapeDataString(txtdocum_buscar.Text)

        Dim data As Byte() = enc.GetBytes(myData)
        ' Estabelcemos la dirección del browser
        myRequest = CType(HttpWebRequest.Create(UrlXml), HttpWebRequest)
        If (surlusername <> "") Then
            myRequest.Credentials = New NetworkCredential(surlusername, surlpassword)
        End If

        myRequest.Method = "POST"
        myRequest.KeepAlive = True
        myRequest.CookieContainer = mycookie
        myRequest.ContentType = "application/x-www-form-urlencoded"
        myRequest.Referer = UrlXml
        myRequest.UserAgent = "Mozilla/5.0 (Windows; U; Windows NT 6.1; ru; rv:1.9.2.3) Gecko/20100401 Firefox/4.0 (.NET CLR 3.5.30729)"
        myRequest.ContentLength = data.Length
        Dim newStream As Stream = myRequest.GetRequestStream()
        ' Send the data.
        newStream.Write(data, 0, data.Length)
        newStream.Close()
        ' Leemos la respuesta
        myResponse = CType(myRequest.GetResponse(), HttpWebResponse)
        mycookie.Add(myResponse.Cookies)
        Dim sr As StreamReader = New StreamReader(myResponse.GetResponseStream())
        Dim result As String = sr.ReadToEnd()
        myResponse.Close()

        frmprincipal.txtXMLviewer.Text = result
        'Write text
        Dim strFile As String = Application.StartupPath & "\temp" & "\temporal.xml"
        Dim sw As StreamWriter = New StreamWriter(strFile)
        sw.Write(frmprincipal.txtXMLviewer.Text)
        sw.Close()

        XMLlnxgest.LoadXml(frmprincipal.txtXMLviewer.Text)

        '//////////////////////////////////////////////////////////
        'LLENAR GRID DOCUMENTOS
        elemento = XMLlnxgest.DocumentElement
        Dim listadppal As XmlNodeList
        Dim nodo As XmlNode
        Dim idelemento As String
        Dim tercero As String
        Dim titulo As String
        Dim ffecha As String
        Dim categoria As String

        listadppal = elemento.SelectNodes("/lnxgest/output/docum/documentacion")

        ' Each documentacion node becomes one row, with values in the column order set by
        ' LimpiaRejillaDocum. If any of the five child elements is missing, SelectSingleNode
        ' returns Nothing and reading InnerText throws.
        For Each nodo In listadppal
            idelemento = nodo.SelectSingleNode("id").InnerText
            tercero = nodo.SelectSingleNode("label_tercero").InnerText
            titulo = nodo.SelectSingleNode("titulo").InnerText
            ffecha = nodo.SelectSingleNode("fmodificado").InnerText
            categoria = nodo.SelectSingleNode("label_itcat").InnerText

            Dim row1() As String = {idelemento, tercero, titulo, ffecha, categoria}
            DGVDocumentacion.Rows.Add(row1)

        Next nodo

    End Sub

    Private Sub txtdocum_buscar_TextChanged(sender As Object, e As EventArgs) Handles txtdocum_buscar.TextChanged

    End Sub

    Private Sub txtdocum_buscar_KeyDown(sender As Object, e As KeyEventArgs) Handles txtdocum_buscar.KeyDown

        ' KeyData includes modifiers, so only a plain Enter matches; Shift+Enter does not start a
        ' search.
        Select Case e.KeyData
            Case Keys.Enter
                btndocum_busca.PerformClick()
        End Select

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' This overwrites any result of the asset lookup, so after this button runs, Aceptar
        ' follows the grid's state.
        If (DGVDocumentacion.Rows.Count > 0) Then
            varlisto = 1
        Else
            varlisto = 0
        End If


        If (varlisto = 1) Then
            If (DGVDocumentacion.Rows.Count > 0) Then
                ' Cells(0) holds the id string from the search, converted by late binding for the
                ' comparison; if the id is not positive, nothing happens and no message is shown.
                If ((DGVDocumentacion.Rows.Count > 0) And (DGVDocumentacion.CurrentRow.Cells(0).Value > 0)) Then
                    fichero_descripcion = txtdescripcion.Text
                    fichero_idpropietario = Me.CBPropietario.SelectedValue.ToString

                    fichero_loc_module = "lnxit_docum"
                    ' The grid id goes in as idlinea0, the same slot the asset path fills with the
                    ' asset number.
                    fichero_loc_idlinea0 = DGVDocumentacion.CurrentRow.Cells(0).Value
                    fichero_loc_idlinea1 = "0"
                    fichero_loc_idlinea2 = "0"
                    fichero_loc_display = txtdescripcion.Text
                    fichero_loc_publico = "0"
                    fichero_loc_idcat = "0"

                    Call frmprocesosubida.ShowDialog()
                    Return
                End If
            End If
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Closes the form just as btnactivo_Cancelar does.
        Me.Close()
    End Sub
End Class

' Lets the user find one record of three kinds (av, contracts, retimbres) on a remote XML service
' and pass its id and a description to frmprocesosubida. Each tab's search clears its grid, posts
' a form-encoded request to UrlXml, copies the reply into frmprincipal.txtXMLviewer and a temp
' file, then parses the matching XML nodes into five-column rows. Each tab's accept handler reads
' the id in column 0 of the grid's current row, so it can only succeed after a search has filled
' that grid. varlisto and the fichero_ values are not declared here; the accept handlers fill them
' before opening frmprocesosubida as a modal dialog.
Imports System.IO.File
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Xml
Imports LORDARO.modlordaro

Public Class frmxetames

    ''' <summary>
    ''' Resets varlisto, fills the owner combo, prefills the description and lays out all three
    ''' grids, so every tab starts empty.
    ''' </summary>
    Private Sub frmxetames_Load(sender As Object, e As EventArgs) Handles Me.Load
        varlisto = 0
        Dim cboitems As New Dictionary(Of String, String)
        cboitems.Add("0", "-Sin especificar-")
        ' The combo offers only two owners: unspecified with key "0", and the current user keyed
        ' by CStr(LnxUserId). If that id were 0, Add would throw because the key "0" already
        ' exists.
        cboitems.Add(CStr(LnxUserId), lnxuser_display)
        ' A BindingSource over a Dictionary exposes KeyValuePair items, which is why DisplayMember
        ' is "Value" and ValueMember is "Key"; SelectedValue later yields the key string.
        CBPropietario.DataSource = New BindingSource(cboitems, Nothing)
        CBPropietario.DisplayMember = "Value"
        CBPropietario.ValueMember = "Key"
        CBPropietario.SelectedIndex = 0
        Me.txtdescripcion.Text = modlordaro.varFecha & " " & modlordaro.varAsunto
        ' With varFecha and varAsunto both empty the concatenation is exactly " ", which is
        ' cleared here so the blank-description check on accept still fires.
        If txtdescripcion.Text = " " Then
            txtdescripcion.Text = ""
        End If
        ' Rejillas
        av_LimpiaRejilla()
        Call cnt_limpiarejilla()
        Call ret_limpiarejilla()
    End Sub
    ''' <summary>
    ''' Called before every search, so the grid only ever holds the latest results. Column 0 carries
    ''' the record id that the accept handler reads through Cells(0), at the column's narrowest width.
    ''' </summary>
    Private Sub av_LimpiaRejilla()
        Me.av_dgvalbaranes.RowCount = 0
        av_dgvalbaranes.ColumnCount = 5
        av_dgvalbaranes.Columns(0).Name = "ID"
        av_dgvalbaranes.Columns(0).Width = av_dgvalbaranes.Columns(0).MinimumWidth
        av_dgvalbaranes.Columns(1).Name = "Serie"
        av_dgvalbaranes.Columns(1).Width = 100
        av_dgvalbaranes.Columns(2).Name = "Codigo"
        av_dgvalbaranes.Columns(2).Width = 100
        av_dgvalbaranes.Columns(3).Name = "Fecha"
        av_dgvalbaranes.Columns(3).Width = 100
        av_dgvalbaranes.Columns(4).Name = "Cliente"
        av_dgvalbaranes.Columns(4).Width = 200
    End Sub
    ''' <summary>
    ''' Same five-column layout as the av grid, with the id in column 0 where cnt_btnaceptar reads
    ''' it.
    ''' </summary>
    Private Sub cnt_limpiarejilla()
        Me.cnt_dgvcontratos.RowCount = 0
        cnt_dgvcontratos.ColumnCount = 5
        cnt_dgvcontratos.Columns(0).Name = "ID"
        cnt_dgvcontratos.Columns(0).Width = cnt_dgvcontratos.Columns(0).MinimumWidth
        cnt_dgvcontratos.Columns(1).Name = "Serie"
        cnt_dgvcontratos.Columns(1).Width = 100
        cnt_dgvcontratos.Columns(2).Name = "Codigo"
        cnt_dgvcontratos.Columns(2).Width = 100
        cnt_dgvcontratos.Columns(3).Name = "Fecha"
        cnt_dgvcontratos.Columns(3).Width = 100
        cnt_dgvcontratos.Columns(4).Name = "Cliente"
        cnt_dgvcontratos.Columns(4).Width = 200
    End Sub
    ''' <summary>
    ''' Same layout as the other grids, except that column 4 holds the numretimbres value instead of
    ''' a client.
    ''' </summary>
    Private Sub ret_limpiarejilla()
        Me.ret_dgvretimbres.RowCount = 0
        Me.ret_dgvretimbres.ColumnCount = 5
        Me.ret_dgvretimbres.Columns(0).Name = "ID"
        Me.ret_dgvretimbres.Columns(0).Width = Me.ret_dgvretimbres.Columns(0).MinimumWidth
        Me.ret_dgvretimbres.Columns(1).Name = "Serie"
        Me.ret_dgvretimbres.Columns(1).Width = 100
        Me.ret_dgvretimbres.Columns(2).Name = "Codigo"
        Me.ret_dgvretimbres.Columns(2).Width = 100
        Me.ret_dgvretimbres.Columns(3).Name = "Fecha"
        Me.ret_dgvretimbres.Columns(3).Width = 100
        ret_dgvretimbres.Columns(4).Name = "Retimbres"
        ret_dgvretimbres.Columns(4).Width = 200
    End Sub
    ''' <summary>
    ''' Performs one synchronous search; the UI waits until the reply arrives and any network or XML
    ''' error propagates out of the handler.
    ''' </summary>
    Private Sub av_btnbuscar_Click(sender As Object, e As EventArgs) Handles av_btnbuscar.Click
        Call av_LimpiaRejilla()
        Dim xmlDoc As New XmlDocument
        ' A new cookie container per click, so no session cookies carry over from one search to
        ' the next.
        Dim lnxcookieJarRequest As New CookieContainer 'inici objecte Cookie CARRO
        ' The service authenticates on every request from these form fields and picks the
        ' operation from lnx_module and lnx_cmd; the search text is percent-escaped so characters
        ' such as & or = stay inside lnx_search.
        Dim sURIrequest As String = "lnx_username=" & Uri.EscapeDataString(slnxusername) & "&lnx_password=" & slnxpassword & "&lnx_module=xetames&lnx_cmd=avsearch&lnx_search=" & Uri.EscapeDataString(av_txtbuscar.Text)
        Dim postData_bytes As Byte() = (New UTF8Encoding).GetBytes(sURIrequest)
        Dim hwrequest_object As Net.HttpWebRequest = Net.WebRequest.Create(UrlXml)
        ' HTTP credentials are attached only when a URL user name is configured.
        If Not surlusername = "" Then hwrequest_object.Credentials = New NetworkCredential(surlusername, surlpassword)
        hwrequest_object.Method = "POST"
        hwrequest_object.KeepAlive = True
        hwrequest_object.CookieContainer = lnxcookieJarRequest
        hwrequest_object.ContentType = "application/x-www-form-urlencoded"
        hwrequest_object.Referer = UrlXml
        hwrequest_object.UserAgent = "Mozilla/5.0 (Windows; U; Windows NT 6.1; ru; rv:1.9.2.3) Gecko/20100401 Firefox/4.0 (.NET CLR 3.5.30729)"
        ' ContentLength is taken from the encoded byte array, not the string length, and must
        ' match the bytes written below.
        hwrequest_object.ContentLength = postData_bytes.Length
        Dim post_stream As Stream = hwrequest_object.GetRequestStream()
        post_stream.Write(postData_bytes, 0, postData_bytes.Length)
        post_stream.Close()
        ' GetResponse throws a WebException for failure status codes, so a rejected request never
        ' reaches the parsing below.
        Dim hwresponse_object As Net.HttpWebResponse = hwrequest_object.GetResponse()
        lnxcookieJarRequest.Add(hwresponse_object.Cookies)
        Dim responseStream As StreamReader = New IO.StreamReader(hwresponse_object.GetResponseStream())
        Dim sResponsefromURL As String = responseStream.ReadToEnd
        hwresponse_object.Close()
        ' The reply is shown in the main form's XML viewer, and that text box, not
        ' sResponsefromURL, is what gets saved and parsed.
        frmprincipal.txtXMLviewer.Text = sResponsefromURL
        Dim lnxDocDescarga As String = Application.StartupPath + "\temp\temporal.xml"
        ' Overwrites the same temp file on every search from any tab; it throws if the temp folder
        ' under the startup path does not exist.
        Dim escritor As New StreamWriter(lnxDocDescarga)
        escritor.Write(frmprincipal.txtXMLviewer.Text)
        escritor.Close()
        xmlDoc.LoadXml(frmprincipal.txtXMLviewer.Text)
        ' The absolute path selects every xtmav node under lnxgest/output; a reply with none
        ' leaves the grid empty, and a different root yields no nodes.
        Dim nodelist As XmlNodeList = xmlDoc.DocumentElement.SelectNodes("/lnxgest/output/xtmav")
        Dim xid As String
        Dim xserie As String
        Dim xcodigo As String
        Dim xfecha As String
        Dim xtercero As String
        'Ompir Grid
        Dim row As String()
        ' Each node must contain id, serie, codigo, fecha and tercero children; a missing child
        ' makes SelectSingleNode return Nothing and InnerText throw.
        For Each xitem As XmlNode In nodelist
            xid = xitem.SelectSingleNode("id").InnerText
            xserie = xitem.SelectSingleNode("serie").InnerText
            xcodigo = xitem.SelectSingleNode("codigo").InnerText
            xfecha = xitem.SelectSingleNode("fecha").InnerText
            xtercero = xitem.SelectSingleNode("tercero").InnerText
            ' The array order matches the grid columns, putting the id in column 0 for the accept
            ' handler.
            row = New String() {xid, xserie, xcodigo, xfecha, xtercero}
            av_dgvalbaranes.Rows.Add(row)
        Next
    End Sub

    Private Sub av_btncancelar_Click(sender As Object, e As EventArgs) Handles av_btncancelar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Enter in the search box runs the same search as clicking the button.
    ''' </summary>
    Private Sub av_txtbuscar_KeyDown(sender As Object, e As KeyEventArgs) Handles av_txtbuscar.KeyDown
        If e.KeyCode = Keys.Enter Then
            av_btnbuscar.PerformClick()
        End If
    End Sub

    Private Sub cnt_btncancelar_Click(sender As Object, e As EventArgs) Handles cnt_btncancelar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Same request and parsing steps as the av search, but with lnx_cmd cntsearch and xtmcnt
    ''' nodes, filling the contracts grid.
    ''' </summary>
    Private Sub cnt_btnbuscar_Click(sender As Object, e As EventArgs) Handles cnt_btnbuscar.Click

        Call cnt_limpiarejilla()
        Dim xmlDoc As New XmlDocument
        Dim lnxcookieJarRequest As New CookieContainer 'inici objecte Cookie CARRO
        Dim sURIrequest As String = "lnx_username=" & Uri.EscapeDataString(slnxusername) & "&lnx_password=" & slnxpassword & "&lnx_module=xetames&lnx_cmd=cntsearch&lnx_search=" & Uri.EscapeDataString(cnt_txtbuscar.Text)
        Dim postData_bytes As Byte() = (New UTF8Encoding).GetBytes(sURIrequest)
        Dim hwrequest_object As Net.HttpWebRequest = Net.WebRequest.Create(UrlXml)
        If Not surlusername = "" Then hwrequest_object.Credentials = New NetworkCredential(surlusername, surlpassword)
        hwrequest_object.Method = "POST"
        hwrequest_object.KeepAlive = True
        hwrequest_object.CookieContainer = lnxcookieJarRequest
        hwrequest_object.ContentType = "application/x-www-form-urlencoded"
        hwrequest_object.Referer = UrlXml
        hwrequest_object.UserAgent = "Mozilla/5.0 (Windows; U; Windows NT 6.1; ru; rv:1.9.2.3) Gecko/20100401 Firefox/4.0 (.NET CLR 3.5.30729)"
        hwrequest_object.ContentLength = postData_bytes.Length
        Dim post_stream As Stream = hwrequest_object.GetRequestStream()
        post_stream.Write(postData_bytes, 0, postData_bytes.Length)
        post_stream.Close()
        Dim hwresponse_object As Net.HttpWebResponse = hwrequest_object.GetResponse()
        lnxcookieJarRequest.Add(hwresponse_object.Cookies)
        Dim responseStream As StreamReader = New IO.StreamReader(hwresponse_object.GetResponseStream())
        Dim sResponsefromURL As String = responseStream.ReadToEnd
        hwresponse_object.Close()
        frmprincipal.txtXMLviewer.Text = sResponsefromURL
        Dim lnxDocDescarga As String = Application.StartupPath + "\temp\temporal.xml"
        Dim escritor As New StreamWriter(lnxDocDescarga)
        escritor.Write(frmprincipal.txtXMLviewer.Text)
        escritor.Close()
        xmlDoc.LoadXml(frmprincipal.txtXMLviewer.Text)
        ' Only xtmcnt nodes are read here, each with the same five children as in the av search.
        Dim nodelist As XmlNodeList = xmlDoc.DocumentElement.SelectNodes("/lnxgest/output/xtmcnt")
        Dim xid As String
        Dim xserie As String
        Dim xcodigo As String
        Dim xfecha As String
        Dim xtercero As String
        'Ompir Grid
        Dim row As String()
        For Each xitem As XmlNode In nodelist
            xid = xitem.SelectSingleNode("id").InnerText
            xserie = xitem.SelectSingleNode("serie").InnerText
            xcodigo = xitem.SelectSingleNode("codigo").InnerText
            xfecha = xitem.SelectSingleNode("fecha").InnerText
            xtercero = xitem.SelectSingleNode("tercero").InnerText
            row = New String() {xid, xserie, xcodigo, xfecha, xtercero}
            cnt_dgvcontratos.Rows.Add(row)
        Next
    End Sub

    ''' <summary>
    ''' Enter in the contracts search box runs the contracts search.
    ''' </summary>
    Private Sub cnt_txtbuscar_KeyDown(sender As Object, e As KeyEventArgs) Handles cnt_txtbuscar.KeyDown
        If e.KeyCode = Keys.Enter Then
            cnt_btnbuscar.PerformClick()
        End If
    End Sub

    Private Sub av_btnaceptar_Click(sender As Object, e As EventArgs) Handles av_btnaceptar.Click
        ' varlisto ends at 1 only when the grid has rows and the description is not blank.
        If av_dgvalbaranes.Rows.Count > 0 Then
            varlisto = 1
        Else
            varlisto = 0
        End If
        If Trim(txtdescripcion.Text) = "" Then
            MsgBox("Escriba la descripción del fichero", vbInformation)
            varlisto = 0
        End If
        ' AV
        If varlisto = 1 Then
            ' Cell values are strings, so the comparison with 0 converts them to numbers: "37"
            ' passes, while "0" falls through to the message.
            If av_dgvalbaranes.Rows.Count > 0 And av_dgvalbaranes.CurrentRow.Cells(0).Value > 0 Then
                fichero_descripcion = txtdescripcion.Text
                ' Yields "0" when no owner is chosen, otherwise the current user's id as text.
                fichero_idpropietario = CBPropietario.SelectedValue.ToString
                ' The module string tells the next step which record kind the id belongs to; the
                ' line ids 1 and 2, publico and idcat are always "0" from this form.
                fichero_loc_module = "xetames_av"
                fichero_loc_idlinea0 = av_dgvalbaranes.CurrentRow.Cells(0).Value
                fichero_loc_idlinea1 = "0"
                fichero_loc_idlinea2 = "0"
                fichero_loc_display = txtdescripcion.Text
                fichero_loc_publico = "0"
                fichero_loc_idcat = "0"
                ' Opens frmprocesosubida modally; this form stays open when it returns, so another
                ' record can be picked.
                frmprocesosubida.ShowDialog()
            Else
                MsgBox("Seleccione un albaran")
            End If
        End If
    End Sub


    ''' <summary>
    ''' Same validation and hand-off as the av accept: varlisto becomes 1 only with rows present and
    ''' a non-blank description.
    ''' </summary>
    Private Sub cnt_btnaceptar_Click(sender As Object, e As EventArgs) Handles cnt_btnaceptar.Click
        If cnt_dgvcontratos.Rows.Count > 0 Then
            varlisto = 1
        Else
            varlisto = 0
        End If
        If Trim(txtdescripcion.Text) = "" Then
            MsgBox("Escriba la descripción del fichero", vbInformation)
            varlisto = 0
        End If
        ' CNT
        If varlisto = 1 Then
            If cnt_dgvcontratos.Rows.Count > 0 And cnt_dgvcontratos.CurrentRow.Cells(0).Value > 0 Then
                fichero_descripcion = txtdescripcion.Text
                fichero_idpropietario = CBPropietario.SelectedValue.ToString
                ' Marks the id as a contract record for the next step.
                fichero_loc_module = "xetames_contract"
                fichero_loc_idlinea0 = cnt_dgvcontratos.CurrentRow.Cells(0).Value
                fichero_loc_idlinea1 = "0"
                fichero_loc_idlinea2 = "0"
                fichero_loc_display = txtdescripcion.Text
                fichero_loc_publico = "0"
                fichero_loc_idcat = "0"
                frmprocesosubida.ShowDialog()
            Else
                MsgBox("Seleccione un contrato")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter in the retimbres search box runs the retimbres search.
    ''' </summary>
    Private Sub ret_txtbuscar_KeyDown(sender As Object, e As KeyEventArgs) Handles ret_txtbuscar.KeyDown
        If e.KeyCode = Keys.Enter Then
            ret_btnbuscar.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Same request and parsing steps as the other searches, with lnx_cmd retsearch and xtmret
    ''' nodes.
    ''' </summary>
    Private Sub ret_btnbuscar_Click(sender As Object, e As EventArgs) Handles ret_btnbuscar.Click

        Call ret_limpiarejilla()
        Dim xmlDoc As New XmlDocument
        Dim lnxcookieJarRequest As New CookieContainer 'inici objecte Cookie CARRO
        Dim sURIrequest As String = "lnx_username=" & Uri.EscapeDataString(slnxusername) & "&lnx_password=" & slnxpassword & "&lnx_module=xetames&lnx_cmd=retsearch&lnx_search=" & Uri.EscapeDataString(ret_txtbuscar.Text)
        Dim postData_bytes As Byte() = (New UTF8Encoding).GetBytes(sURIrequest)
        Dim hwrequest_object As Net.HttpWebRequest = Net.WebRequest.Create(UrlXml)
        If Not surlusername = "" Then hwrequest_object.Credentials = New NetworkCredential(surlusername, surlpassword)
        hwrequest_object.Method = "POST"
        hwrequest_object.KeepAlive = True
        hwrequest_object.CookieContainer = lnxcookieJarRequest
        hwrequest_object.ContentType = "application/x-www-form-urlencoded"
        hwrequest_object.Referer = UrlXml
        hwrequest_object.UserAgent = "Mozilla/5.0 (Windows; U; Windows NT 6.1; ru; rv:1.9.2.3) Gecko/20100401 Firefox/4.0 (.NET CLR 3.5.30729)"
        hwrequest_object.ContentLength = postData_bytes.Length
        Dim post_stream As Stream = hwrequest_object.GetRequestStream()
        post_stream.Write(postData_bytes, 0, postData_bytes.Length)
        post_stream.Close()
        Dim hwresponse_object As Net.HttpWebResponse = hwrequest_object.GetResponse()
        lnxcookieJarRequest.Add(hwresponse_object.Cookies)
        Dim responseStream As StreamReader = New IO.StreamReader(hwresponse_object.GetResponseStream())
        Dim sResponsefromURL As String = responseStream.ReadToEnd
        hwresponse_object.Close()
        frmprincipal.txtXMLviewer.Text = sResponsefromURL
        Dim lnxDocDescarga As String = Application.StartupPath + "\temp\temporal.xml"
        Dim escritor As New StreamWriter(lnxDocDescarga)
        escritor.Write(frmprincipal.txtXMLviewer.Text)
        escritor.Close()
        xmlDoc.LoadXml(frmprincipal.txtXMLviewer.Text)
        ' Only xtmret nodes are read; each must have a numretimbres child where the other kinds
        ' have tercero.
        Dim nodelist As XmlNodeList = xmlDoc.DocumentElement.SelectNodes("/lnxgest/output/xtmret")
        Dim xid As String
        Dim xserie As String
        Dim xcodigo As String
        Dim xfecha As String
        Dim xnumretimbres As String
        'Ompir Grid
        Dim row As String()
        For Each xitem As XmlNode In nodelist
            xid = xitem.SelectSingleNode("id").InnerText
            xserie = xitem.SelectSingleNode("serie").InnerText
            xcodigo = xitem.SelectSingleNode("codigo").InnerText
            xfecha = xitem.SelectSingleNode("fecha").InnerText
            ' The numretimbres value goes into column 4, headed Retimbres in this grid.
            xnumretimbres = xitem.SelectSingleNode("numretimbres").InnerText
            row = New String() {xid, xserie, xcodigo, xfecha, xnumretimbres}
            ret_dgvretimbres.Rows.Add(row)
        Next
    End Sub

    ''' <summary>
    ''' Same validation and hand-off as the other accept handlers, applied to the retimbres grid.
    ''' </summary>
    Private Sub ret_btnaceptar_Click(sender As Object, e As EventArgs) Handles ret_btnaceptar.Click
        If ret_dgvretimbres.Rows.Count > 0 Then
            varlisto = 1
        Else
            varlisto = 0
        End If
        If Trim(txtdescripcion.Text) = "" Then
            MsgBox("Escriba la descripción del fichero", vbInformation)
            varlisto = 0
        End If
        ' RET
        If varlisto = 1 Then
            If ret_dgvretimbres.Rows.Count > 0 And ret_dgvretimbres.CurrentRow.Cells(0).Value > 0 Then
                fichero_descripcion = txtdescripcion.Text
                fichero_idpropietario = CBPropietario.SelectedValue.ToString
                ' Marks the id as a retimbres record for the next step.
                fichero_loc_module = "xetames_retimbres"
                fichero_loc_idlinea0 = ret_dgvretimbres.CurrentRow.Cells(0).Value
                fichero_loc_idlinea1 = "0"
                fichero_loc_idlinea2 = "0"
                fichero_loc_display = txtdescripcion.Text
                fichero_loc_publico = "0"
                fichero_loc_idcat = "0"
                frmprocesosubida.ShowDialog()
            Else
                MsgBox("Seleccione un contrato")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Closes the whole form, exactly as the cancel buttons on the other tabs do.
    ''' </summary>
    Private Sub ret_btncancelar_Click(sender As Object, e As EventArgs) Handles ret_btncancelar.Click
        Me.Close()
    End Sub

End Class

''' <summary>
''' Upload dialog opened by every Aceptar. Each time it is shown it sends LNX_ruta_fichero_subir
''' to the FTP server under temp_nombreftp, registers it on the web server with the fichero_*
''' values the calling form set, tells the result and closes.
''' </summary>
Public Class frmprocesosubida

    ' The callers reuse the default instance, which raises Shown only the first time: each showing
    ' starts its own upload, once the dialog is on screen.
    Private Sub frmprocesosubida_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            Me.BeginInvoke(New MethodInvoker(AddressOf SubirFichero))
        End If
    End Sub

    Private Sub SubirFichero()
        lblfichero.Text = IO.Path.GetFileName(LNX_ruta_fichero_subir)

        ' A name of its own for every upload, keeping the extension. The copy goes into the upload
        ' folder that CargaXML empties at every start.
        temp_nombreftp = Guid.NewGuid().ToString("N") & IO.Path.GetExtension(LNX_ruta_fichero_subir)
        Dim rutacopia As String = Application.StartupPath & "\upload\" & temp_nombreftp

        MuestraEstado("Enviando fichero al servidor FTP...")
        Try
            IO.File.Copy(LNX_ruta_fichero_subir, rutacopia)
            My.Computer.Network.UploadFile(rutacopia, sftpserver & "/" & temp_nombreftp, sftpuser, sftppassword)
        Catch ex As Exception
            MsgBox("No se ha podido subir el fichero" & vbCrLf & ex.Message, vbCritical)
            Me.Close()
            Return
        End Try

        MuestraEstado("Registrando fichero...")
        If RegistraFichero() > 0 Then
            MsgBox("Fichero subido", vbInformation)
        Else
            MsgBox("No se ha podido subir el fichero", vbCritical)
        End If
        Me.Close()
    End Sub

    Private Sub MuestraEstado(estado As String)
        lblestado.Text = estado
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Posts the file's record and returns the id in /lnxgest/output/fichero/id, or 0 when the
    ''' reply holds none.
    ''' </summary>
    Private Function RegistraFichero() As Long
        Dim campos As String(,) = {
            {"fichero_nombreftp", temp_nombreftp},
            {"fichero_nombre", IO.Path.GetFileName(LNX_ruta_fichero_subir)},
            {"fichero_descripcion", fichero_descripcion},
            {"fichero_idpropietario", fichero_idpropietario},
            {"fichero_loc_module", fichero_loc_module},
            {"fichero_loc_idlinea0", fichero_loc_idlinea0},
            {"fichero_loc_idlinea1", fichero_loc_idlinea1},
            {"fichero_loc_idlinea2", fichero_loc_idlinea2},
            {"fichero_loc_display", fichero_loc_display},
            {"fichero_loc_publico", fichero_loc_publico},
            {"fichero_loc_idcat", fichero_loc_idcat}}

        Dim postData As String = "lnx_username=" & Uri.EscapeDataString(slnxusername) & "&lnx_password=" & slnxpassword & "&lnx_module=core&lnx_cmd=fileupload"
        For i As Integer = 0 To campos.GetUpperBound(0)
            postData = postData & "&" & campos(i, 0) & "=" & Uri.EscapeDataString(campos(i, 1))
        Next

        Dim byteData As Byte() = New Text.UTF8Encoding().GetBytes(postData)

        Dim postReq As Net.HttpWebRequest = DirectCast(Net.WebRequest.Create(UrlXml), Net.HttpWebRequest)
        If surlusername <> "" Then
            postReq.Credentials = New Net.NetworkCredential(surlusername, surlpassword)
        End If
        postReq.Method = "POST"
        postReq.KeepAlive = True
        postReq.CookieContainer = New Net.CookieContainer()
        postReq.ContentType = "application/x-www-form-urlencoded"
        postReq.Referer = UrlXml
        postReq.UserAgent = "Mozilla/5.0 (Windows; U; Windows NT 6.1; ru; rv:1.9.2.3) Gecko/20100401 Firefox/4.0 (.NET CLR 3.5.30729)"
        postReq.ContentLength = byteData.Length

        Dim postreqstream As IO.Stream = postReq.GetRequestStream()
        postreqstream.Write(byteData, 0, byteData.Length)
        postreqstream.Close()

        Dim postreqreader As New IO.StreamReader(postReq.GetResponse().GetResponseStream())
        frmprincipal.txtXMLviewer.Text = postreqreader.ReadToEnd()
        postreqreader.Close()

        Dim objWriter As New IO.StreamWriter(Application.StartupPath & "\temp\temporal.xml")
        objWriter.Write(frmprincipal.txtXMLviewer.Text)
        objWriter.Close()

        Dim doc As New Xml.XmlDocument
        doc.LoadXml(frmprincipal.txtXMLviewer.Text)
        Dim idnode As Xml.XmlNode = doc.SelectSingleNode("/lnxgest/output/fichero/id")
        If idnode Is Nothing Then
            Return 0
        End If
        Return CLng(idnode.InnerText)
    End Function
End Class

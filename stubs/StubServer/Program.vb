''' <summary>
''' Stand-in for the web server that ixnovia and LORDARO call (not to be had here). Serves
''' 127.0.0.1:PORT and answers every call from the XML data file, read anew on each call:
''' StubServer.exe PORT DATAFILE FTPDIR. FTPDIR is the folder the FTP stand-in serves.
''' </summary>
Module Program
    ' lnx_cmd of each search: the records it looks in and the element they are answered under.
    Private ReadOnly Busquedas As New Dictionary(Of String, String()) From {
        {"tercerosallsearch", {"terceros/tercero", "output"}},
        {"documsearch", {"docum/documentacion", "output/docum"}},
        {"avsearch", {"xetames/xtmav", "output"}},
        {"cntsearch", {"xetames/xtmcnt", "output"}},
        {"retsearch", {"xetames/xtmret", "output"}}}

    Private datafile, ftpdir As String

    Sub Main(args As String())
        datafile = args(1)
        ftpdir = args(2)
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://127.0.0.1:" & args(0) & "/")
        listener.Start()
        Console.WriteLine("StubServer listening on 127.0.0.1:" & args(0))
        Do
            Dim ctx As HttpListenerContext = listener.GetContext()
            Dim reply As String
            Try
                reply = Answer(ctx.Request.QueryString, ReadForm(ctx.Request)).OuterXml
            Catch ex As Exception
                Console.Error.WriteLine(ex.ToString())
                ctx.Response.StatusCode = 500
                reply = ex.Message
            End Try
            Dim bytes As Byte() = Encoding.UTF8.GetBytes(reply)
            ' An HTTP/1.0 reply with Connection: close. Mono's HttpWebRequest frees its
            ' connection then, even when the caller never closes the response.
            ctx.Response.ProtocolVersion = HttpVersion.Version10
            ctx.Response.KeepAlive = False
            ctx.Response.ContentType = "text/xml; charset=utf-8"
            ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
            ctx.Response.Close()
        Loop
    End Sub

    Private Function ReadForm(request As HttpListenerRequest) As Dictionary(Of String, String)
        Dim form As New Dictionary(Of String, String)
        Dim body As String = New StreamReader(request.InputStream, Encoding.UTF8).ReadToEnd()
        For Each pair As String In body.Split("&"c)
            Dim eq As Integer = pair.IndexOf("="c)
            If eq > 0 Then
                form(pair.Substring(0, eq)) = Uri.UnescapeDataString(pair.Substring(eq + 1).Replace("+", " "))
            End If
        Next
        Return form
    End Function

    Private Function Field(form As Dictionary(Of String, String), name As String) As String
        Dim value As String = Nothing
        form.TryGetValue(name, value)
        Return If(value, "")
    End Function

    Private Function Answer(query As Specialized.NameValueCollection, form As Dictionary(Of String, String)) As XmlDocument
        Dim data As New XmlDocument()
        data.Load(datafile)
        Dim printcall As Boolean = query("printer") IsNot Nothing OrElse query("killjob") IsNot Nothing
        Dim reply As New XmlDocument()
        reply.AppendChild(reply.CreateElement(If(printcall, "obbemex", "lnxgest")))

        Dim hash As String = Field(form, "lnx_password").ToLowerInvariant()
        Dim user As XmlNode = Nothing
        For Each candidate As XmlNode In data.SelectNodes("/lnxgest/users/user")
            If candidate.SelectSingleNode("username").InnerText = Field(form, "lnx_username") AndAlso
               candidate.SelectSingleNode("password").InnerText = hash Then
                user = candidate
            End If
        Next
        If user Is Nothing Then
            Add(reply.DocumentElement, "error", "Usuario o contraseña incorrectos")
            Return reply
        End If

        If query("killjob") IsNot Nothing Then
            For Each job As XmlNode In data.SelectNodes("/lnxgest/printjobs/printjob")
                If job.SelectSingleNode("jobfile").InnerText = query("killjob") Then
                    job.ParentNode.RemoveChild(job)
                    Add(reply.DocumentElement, "killjob", query("killjob"))
                End If
            Next
            data.Save(datafile)
            Return reply
        End If

        Dim cmd As String = Field(form, "lnx_cmd")
        If Field(form, "lnx_module") = "print" Then
            Dim userparam As XmlNode = Add(reply.DocumentElement, "userparam", Nothing)
            Add(userparam, "lnxuserdisplay", user.SelectSingleNode("lnxuserdisplay").InnerText)
            Add(userparam, "lnxuserid", user.SelectSingleNode("lnxuserid").InnerText)
            For Each job As XmlNode In data.SelectNodes("/lnxgest/printjobs/printjob")
                If job.SelectSingleNode("printer").InnerText = query("printer") Then
                    Add(Add(reply.DocumentElement, "printjob", Nothing), "jobfile", job.SelectSingleNode("jobfile").InnerText)
                End If
            Next
        ElseIf cmd = "modules" Then
            Add(reply.DocumentElement, "output", Nothing).AppendChild(reply.ImportNode(data.SelectSingleNode("/lnxgest/modules"), True))
        ElseIf Busquedas.ContainsKey(cmd) Then
            Dim target As XmlNode = reply.DocumentElement
            For Each name As String In Busquedas(cmd)(1).Split("/"c)
                target = Add(target, name, Nothing)
            Next
            Dim search As String = Field(form, "lnx_search")
            For Each record As XmlNode In data.SelectNodes("/lnxgest/" & Busquedas(cmd)(0))
                For Each child As XmlNode In record.ChildNodes
                    If child.InnerText.IndexOf(search, StringComparison.OrdinalIgnoreCase) >= 0 Then
                        target.AppendChild(reply.ImportNode(record, True))
                        Exit For
                    End If
                Next
            Next
        ElseIf cmd = "showidactivo" Then
            Dim output As XmlNode = Add(reply.DocumentElement, "output", Nothing)
            Dim activo As XmlNode = data.SelectSingleNode("/lnxgest/activos/activo[id='" & Val(Field(form, "idactivo")) & "']")
            If activo Is Nothing Then
                Add(Add(output, "activo", Nothing), "id", "0")
            Else
                output.AppendChild(reply.ImportNode(activo, True))
            End If
        ElseIf cmd = "fileupload" Then
            Dim output As XmlNode = Add(Add(reply.DocumentElement, "output", Nothing), "fichero", Nothing)
            Dim nombreftp As String = Path.GetFileName(Field(form, "fichero_nombreftp"))
            Dim newid As Integer = 0
            If nombreftp <> "" AndAlso File.Exists(Path.Combine(ftpdir, nombreftp)) Then
                Dim ficheros As XmlNode = data.SelectSingleNode("/lnxgest/ficheros")
                newid = ficheros.ChildNodes.Count + 1
                Dim fichero As XmlNode = Add(ficheros, "fichero", Nothing)
                Add(fichero, "id", newid.ToString())
                Add(fichero, "lnxuserid", user.SelectSingleNode("lnxuserid").InnerText)
                For Each name As String In form.Keys
                    If name.StartsWith("fichero_") Then Add(fichero, name, form(name))
                Next
                data.Save(datafile)
            End If
            Add(output, "id", newid.ToString())
        Else
            Add(reply.DocumentElement, "error", "Comando desconocido: " & cmd)
        End If
        Return reply
    End Function

    Private Function Add(parent As XmlNode, name As String, text As String) As XmlNode
        Dim element As XmlElement = parent.OwnerDocument.CreateElement(name)
        If text IsNot Nothing Then element.InnerText = text
        Return parent.AppendChild(element)
    End Function
End Module

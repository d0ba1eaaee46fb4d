' Takes a file path from the command line or a file dialog, reads connection settings from
' cfpc.xml next to the executable, logs in to a web server over HTTP POST and lists the modules it
' returns in a grid. Load sets up the grid first. CargaXML then reads the settings and calls
' ObtenerIDUsuario followed by CargaModulos. Both of those post the same username and MD5-hex
' password and parse the XML reply. Settings, the file path and user data are kept in variables
' such as UrlXml and slnxpassword, which the later calls read. Clicking a row opens the dialog
' form that matches its module id.
Imports System.IO
Imports System.Text
Imports System.Net.Mail
Imports System.Net
Imports System.Xml
Imports System.Security.Cryptography

Public Class frmprincipal

    ''' <summary>
    ''' The grid must be set up before CargaXML, because CargaXML ends by adding rows through
    ''' CargaModulos. Argument 0 is the executable, so a length above 1 means a path was passed.
    ''' </summary>
    Private Sub frmprincipal_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LimpiaRejillaModulos()
        CargaXML()
        If Environment.GetCommandLineArgs().Length > 1 Then

            LNX_ruta_fichero_subir = Environment.GetCommandLineArgs()(1)
            txtrutafichero.Text = LNX_ruta_fichero_subir

            ' When more arguments follow, arguments 2 and 3 become the date and subject, and every
            ' "_/" in them becomes a space, so "a_/b" turns into "a b".
            If Environment.GetCommandLineArgs().Length > 2 Then
                varFecha = Environment.GetCommandLineArgs()(2)
                varAsunto = Environment.GetCommandLineArgs()(3)

                varFecha = Replace(varFecha, "_/", " ", 1, -1, CompareMethod.Text)
                varAsunto = Replace(varAsunto, "_/", " ", 1, -1, CompareMethod.Text)

            End If

        Else
            ' With no arguments the user must pick a file, and cancelling the dialog ends the
            ' program.
            MsgBox("Seleccione archivo", vbCritical)
            If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                LNX_ruta_fichero_subir = OpenFileDialog1.FileName
                txtrutafichero.Text = LNX_ruta_fichero_subir
            Else
                End
            End If
        End If
    End Sub

    Private Sub CargaXML()

        Dim md5 As MD5 = MD5.Create()
        Dim hash() As Byte
        Dim sBuilder As New StringBuilder()


        ' Both folders are created up front so that the later writes to temp\temporal.xml find
        ' their directory.
        Dim UploadDir As String = Application.StartupPath & "\upload"
        If Not Directory.Exists(UploadDir) Then
            Directory.CreateDirectory(UploadDir)
        End If


        Dim tmpdir As String = Application.StartupPath & "\temp"
        If Not Directory.Exists(tmpdir) Then
            Directory.CreateDirectory(tmpdir)
        End If

        ' Every file in upload is deleted on each start. GetFiles lists files only, so subfolders
        ' stay.
        Dim DirFiles() As String = Directory.GetFiles(UploadDir, "*.*") ' Get a list of files.
        Dim index As Integer
        For index = 0 To DirFiles.Length - 1
            File.Delete(DirFiles(index))
        Next

        Dim sfichero As String

        sfichero = Application.StartupPath & "\cfpc.xml"

        Dim doc As New XmlDocument
        doc.Load(sfichero)

        Dim xnList As XmlNodeList
        ' Each cfpc node overwrites the same variables, so if there are several the last one wins.
        xnList = doc.DocumentElement.SelectNodes("/lnxgest/cfpc")

        For Each xn As XmlNode In xnList

            UrlXml = xn.SelectSingleNode("urlwebserver").InnerText
            lblsurlxml.Text = UrlXml

            surlusername = xn.SelectSingleNode("webuser").InnerText
            surlpassword = xn.SelectSingleNode("webpassword").InnerText
            slnxusername = xn.SelectSingleNode("lnxuser").InnerText
            slnxpassword = xn.SelectSingleNode("lnxpassword").InnerText

            ' The builder is cleared for each node so one hash does not append to another. The
            ' password is replaced by the lowercase hex of its MD5 hash in the system ANSI
            ' encoding: 16 bytes at two digits each gives 32 characters, and the server receives
            ' that instead of the plain text.
            sBuilder.Clear()
            hash = md5.ComputeHash(Encoding.Default.GetBytes(slnxpassword))

            For i As Integer = 0 To hash.Length - 1
                sBuilder.AppendFormat("{0:x2}", hash(i))
            Next
            slnxpassword = sBuilder.ToString()

            sftpuser = xn.SelectSingleNode("ftpuser").InnerText
            sftppassword = xn.SelectSingleNode("ftppassword").InnerText
            sftpserver = xn.SelectSingleNode("ftpserver").InnerText

        Next

        ' These calls come only after the loop because both read UrlXml and the credentials set
        ' above.
        ObtenerIDUsuario()
        CargaModulos()

    End Sub

    ''' <summary>
    ''' Posts the login with lnx_module=print and takes the display name and user id from the
    ''' userparam nodes of the reply.
    ''' </summary>
    Private Sub ObtenerIDUsuario()

        Dim doc As New XmlDocument

        Dim tempCookies As New CookieContainer

        ' The username is percent-escaped. The password needs no escaping because it is now only
        ' the digits 0-9 and a-f.
        Dim postData As String = "lnx_username=" + Uri.EscapeDataString(slnxusername) + "&lnx_password=" + slnxpassword + "&lnx_module=print"

        Dim encoding As New UTF8Encoding
        Dim byteData As Byte() = encoding.GetBytes(postData)

        Dim postReq As HttpWebRequest = _
          CType(WebRequest.Create(UrlXml), HttpWebRequest)
        ' HTTP credentials are attached only when webuser is non-empty.
        If surlusername <> "" Then
            postReq.Credentials = New NetworkCredential(surlusername, surlpassword)
        End If
        postReq.Method = "POST"
        postReq.KeepAlive = True
        ' A new cookie container is created on each call, so this request and the CargaModulos
        ' request share no cookies.
        postReq.CookieContainer = tempCookies
        postReq.ContentType = "application/x-www-form-urlencoded"
        postReq.Referer = UrlXml
        postReq.UserAgent = "Mozilla/5.0 (Windows; U; Windows NT 6.1; ru; rv:1.9.2.3) Gecko/20100401 Firefox/4.0 (.NET CLR 3.5.30729)"
        ' ContentLength is the UTF-8 byte count, which is what gets written to the stream below.
        postReq.ContentLength = byteData.Length

        Dim postreqstream As Stream = postReq.GetRequestStream()
        postreqstream.Write(byteData, 0, byteData.Length)
        postreqstream.Close()

        Dim postresponse As HttpWebResponse
        postresponse = CType(postReq.GetResponse, HttpWebResponse)

        tempCookies.Add(postresponse.Cookies)

        Dim postreqreader As New StreamReader(postresponse.GetResponseStream)

        Dim varRespuesta As String
        varRespuesta = postreqreader.ReadToEnd
        postresponse.Close()

        ' The reply is shown in txtXMLviewer and saved to temp\temporal.xml, which each call
        ' overwrites. The XML is then parsed from the text box.
        txtXMLviewer.Text = varRespuesta

        Dim tmpfile As String = Application.StartupPath & "\temp\temporal.xml"

        Dim objWriter As New System.IO.StreamWriter(tmpfile)
        objWriter.Write(txtXMLviewer.Text)
        objWriter.Close()

        doc.LoadXml(txtXMLviewer.Text)
        Dim xnList As XmlNodeList
        ' If several userparam nodes come back, the last one sets the label and the ids.
        xnList = doc.DocumentElement.SelectNodes("/lnxgest/userparam")

        For Each xn As XmlNode In xnList
            lblLogin.Text = "Login: " & xn.SelectSingleNode("lnxuserdisplay").InnerText
            LnxUserId = xn.SelectSingleNode("lnxuserid").InnerText
            lnxuser_display = xn.SelectSingleNode("lnxuserdisplay").InnerText
        Next

    End Sub

    Private Sub frmprincipal_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize

    End Sub

    ''' <summary>
    ''' Sends the same login with lnx_module=core and lnx_cmd=modules, then adds one grid row per
    ''' allowed module from output/modules/module.
    ''' </summary>
    Private Sub CargaModulos()

        Dim doc As New XmlDocument

        Dim tempCookies As New CookieContainer

        Dim postData As String = "lnx_username=" + Uri.EscapeDataString(slnxusername) + "&lnx_password=" + slnxpassword + "&lnx_module=core&lnx_cmd=modules"

        Dim encoding As New UTF8Encoding
        Dim byteData As Byte() = encoding.GetBytes(postData)

        Dim postReq As HttpWebRequest = _
          CType(WebRequest.Create(UrlXml), HttpWebRequest)
        If surlusername <> "" Then
            postReq.Credentials = New NetworkCredential(surlusername, surlpassword)
        End If
        postReq.Method = "POST"
        postReq.KeepAlive = True
        postReq.CookieContainer = tempCookies
        postReq.ContentType = "application/x-www-form-urlencoded"
        postReq.Referer = UrlXml
        postReq.UserAgent = "Mozilla/5.0 (Windows; U; Windows NT 6.1; ru; rv:1.9.2.3) Gecko/20100401 Firefox/4.0 (.NET CLR 3.5.30729)"
        postReq.ContentLength = byteData.Length

        Dim postreqstream As Stream = postReq.GetRequestStream()
        postreqstream.Write(byteData, 0, byteData.Length)
        postreqstream.Close()

        Dim postresponse As HttpWebResponse
        postresponse = CType(postReq.GetResponse, HttpWebResponse)

        tempCookies.Add(postresponse.Cookies)

        Dim postreqreader As New StreamReader(postresponse.GetResponseStream)

        Dim varRespuesta As String
        varRespuesta = postreqreader.ReadToEnd
        postresponse.Close()

        txtXMLviewer.Text = varRespuesta

        Dim tmpfile As String = Application.StartupPath & "\temp\temporal.xml"

        Dim objWriter As New System.IO.StreamWriter(tmpfile)
        objWriter.Write(txtXMLviewer.Text)
        objWriter.Close()

        doc.LoadXml(txtXMLviewer.Text)
        Dim xnList As XmlNodeList
        xnList = doc.DocumentElement.SelectNodes("/lnxgest/output/modules/module")
        Dim mid, mdisplay As String
        nidboton = -1

        ' Only ids 0, 2000, 4000 and 20000 are listed, matching the four cases in
        ' DGVModulos_Click. The id text is converted to Integer for the lookup, so "2000" matches
        ' 2000.
        Dim modulosvalidos As New List(Of Integer)(New Integer() {0, 2000, 4000, 20000})

        For Each xn As XmlNode In xnList
            mid = xn.SelectSingleNode("moduleid").InnerText
            mdisplay = xn.SelectSingleNode("moduledisplay").InnerText

            If modulosvalidos.Contains(mid) Then
                ' The row keeps the id as text, which is why the click handler compares against
                ' strings.
                DGVModulos.Rows.Add(mid, mdisplay)
            End If

        Next

    End Sub

    ''' <summary>
    ''' Clears all rows and fixes the grid at two columns, which is the shape Rows.Add in
    ''' CargaModulos expects.
    ''' </summary>
    Private Sub LimpiaRejillaModulos()
        DGVModulos.RowCount = 0
        DGVModulos.ColumnCount = 2

        DGVModulos.Columns(0).Name = "ID"
        ' The id column is kept at its narrowest, and DGVModulos_Click reads the id from it.
        DGVModulos.Columns(0).Width = DGVModulos.Columns(0).MinimumWidth

        DGVModulos.Columns(1).Name = "Módulo"
        DGVModulos.Columns(1).Width = 300

        ' The grid is sized once from the form's current size, leaving a 40-pixel margin in width
        ' and 100 pixels in height.
        DGVModulos.Width = Me.Width - 40
        DGVModulos.Height = Me.Height - 100

    End Sub

    ''' <summary>
    ''' Opens the form for the clicked row's id, and ids outside the four cases do nothing. When no
    ''' row is current, for example with an empty grid, the handler returns at once.
    ''' </summary>
    Private Sub DGVModulos_Click(sender As Object, e As EventArgs) Handles DGVModulos.Click
        Dim varmodulo As String
        If DGVModulos.CurrentRow Is Nothing Then Exit Sub
        varmodulo = DGVModulos.CurrentRow.Cells(0).Value
        Select Case varmodulo
            Case "0"
                frmfichero.ShowDialog()
            Case "2000"
                ThirdPartyForm.ShowDialog()
            Case "4000"
                AssetDocumentsForm.ShowDialog()
            Case "20000"
                frmxetames.ShowDialog()
        End Select

    End Sub

    Private Sub DGVModulos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGVModulos.CellContentClick

    End Sub
End Class

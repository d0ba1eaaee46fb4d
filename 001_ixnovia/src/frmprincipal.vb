Imports System.IO
Imports System.Net
Imports System.Xml
Imports System.Text
Imports System.Security.Cryptography

''' <summary>
''' Main window of a print client. On load it reads settings and printers from cfpc.xml. After that,
''' tmrCheckweb periodically asks the web server for each printer's pending jobs, downloads each job
''' file into the spool folder, prints it and tells the server to drop it. Most state lives in
''' shared variables (rutaLOG, surlxml, slnxpassword, the FTP settings) that CargaXML fills, so
''' CargaXML has to run before any polling.
''' </summary>
Public Class frmprincipal
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        acercade.ShowDialog()
    End Sub

    ''' <summary>
    ''' Load calls CargaXML, which sets rutaLOG, and every other handler that opens the log file
    ''' relies on that path already being set.
    ''' </summary>
    Private Sub frmprincipal_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtLOG.Text = ""
        CargaXML()
        Me.ShowInTaskbar = True
    End Sub
    ''' <summary>
    ''' Builds the three-column printer grid from the printer nodes of cfpc.xml and writes one log
    ''' line per printer. The rest of the form reads printers only from this grid: column 0 is the
    ''' name sent to the server and matched against jobs, column 1 the Windows printer name, and
    ''' column 2 the type (TXT or PDF) that picks the printing path.
    ''' </summary>
    Private Sub cargaxmlprinters()
        ' Append mode keeps the entries from earlier sessions, and CargaXML must already have
        ' closed its own writer on this file.
        Dim log As New System.IO.StreamWriter(rutaLOG, True)
        Dim fechahoy As String
        Dim xmlprinters As String = Application.StartupPath & "\cfpc.xml"

        'Add the columns to the ColumnCount property.
        Rejilla.ColumnCount = 3
        'Set the column names.
        Rejilla.Columns(0).Name = "Printer"
        Rejilla.Columns(1).Name = "Windows name"
        Rejilla.Columns(2).Name = "type"

        '' Rows To add.
        If True Then
            Dim Row() As String
            Dim Doc As New XmlDocument()
            Doc.Load(xmlprinters)
            Dim Nodes As XmlNodeList = Doc.DocumentElement.SelectNodes("/obbemex/printer")
            Dim newprinter As String
            Dim winprinter As String
            Dim typeprinter As String

            ' Each printer node needs printername, winprinter and type children; if one is
            ' missing, SelectSingleNode returns Nothing and reading InnerText throws.
            For Each oNode As XmlNode In Nodes


                newprinter = oNode.SelectSingleNode("printername").InnerText
                winprinter = oNode.SelectSingleNode("winprinter").InnerText
                typeprinter = oNode.SelectSingleNode("type").InnerText
                fechahoy = DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss")
                sTextoLOG = fechahoy & " - ADD Printer: " & newprinter & " [" & winprinter & "] Type: " & typeprinter
                log.WriteLine(sTextoLOG)

                txtLOG.Text = txtLOG.Text & vbCrLf & sTextoLOG

                ' The array order must match the column order set above, because later code reads
                ' the cells by index.
                Row = New String() {newprinter, winprinter, typeprinter}

                Rejilla.Rows.Add(Row)
            Next
        End If
        log.Close()
    End Sub
    ''' <summary>
    ''' Prepares the folders, empties the spool, reads the cfpc settings into shared variables,
    ''' loads the printer grid and then applies the autostart setting. The log path is fixed here,
    ''' before anything else writes to the log.
    ''' </summary>
    Private Sub CargaXML()
        Dim md5Hasher As MD5 = MD5.Create()
        ' Convert the input string to a byte array
        Dim hashedDataBytes As Byte()
        Dim sBuilder As New StringBuilder()
        Dim fechahoy As String

        fechahoy = DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss")
        rutaLOG = Application.StartupPath & "\registrolog.txt"

        sTextoLOG = fechahoy & " - Cargando CFPC.XML ==========="
        Dim log As New System.IO.StreamWriter(rutaLOG, True)
        log.WriteLine(sTextoLOG)

        txtLOG.Text = txtLOG.Text & vbCrLf & sTextoLOG
        '=================================================
        '========= CREACION DE DIRECTORIOS ================
        '=================================================
        'CREAMOS DIRECTORIO DE SPOOL DE IMPRESION

        Dim spooldir As String = Application.StartupPath & "\spool"
        ' Both folders sit next to the executable; downloads go to spool and server replies to
        ' temp\temporal.xml, and those writers fail if the folder does not exist.
        If Not Directory.Exists(spooldir) Then
            Directory.CreateDirectory(spooldir)
        End If

        'CREAMOS DIRECTORIO DE ZONAL DE FICHEROS TEMPORALES XML
        Dim tempdir As String = Application.StartupPath & "\temp"
        If Not Directory.Exists(tempdir) Then
            Directory.CreateDirectory(tempdir)
        End If
        '===========================================================
        ''   borramos sin avisar todos los archivos que hay en el spool
        Dim ficherosborrar As String() = Directory.GetFiles(spooldir, "*.*")
        Dim fichero As String

        ' The deletion is unconditional, and a file still locked by another program makes
        ' File.Delete throw, which stops the rest of the load.
        For Each fichero In ficherosborrar
            File.Delete(fichero)
        Next
        '==================================================================
        Dim xmlruta As String = Application.StartupPath & "\cfpc.xml"

        Dim xmlfichero As New XmlDocument()
        xmlfichero.Load(xmlruta)
        Dim nodexml As XmlNodeList = xmlfichero.DocumentElement.SelectNodes("/obbemex/cfpc")
        Dim timeprogress As String = ""

        ' If there are several cfpc nodes, each one overwrites the shared settings, so the last
        ' one wins; with none, timeprogress stays empty and setting Maximum below fails.
        For Each oNode As XmlNode In nodexml
            sautoiniciar = oNode.SelectSingleNode("autostart").InnerText
            sautoiniciar = UCase(sautoiniciar)

            timeprogress = oNode.SelectSingleNode("time").InnerText
            surlxml = oNode.SelectSingleNode("urlwebserver").InnerText
            fechahoy = DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss")
            sTextoLOG = fechahoy & " - Ruta Web Server: " & surlxml
            log.WriteLine(sTextoLOG)

            txtLOG.Text = txtLOG.Text & vbCrLf & sTextoLOG

            surlusername = oNode.SelectSingleNode("webuser").InnerText
            surlpassword = oNode.SelectSingleNode("webpassword").InnerText

            slnxusername = oNode.SelectSingleNode("lnxuser").InnerText
            slnxpassword = oNode.SelectSingleNode("lnxpassword").InnerText


            ' The builder is reused for each node, so without Clear a second node's hash would be
            ' appended after the first one's 32 characters.
            sBuilder.Clear()
            ' The password is hashed with MD5 over bytes in the system default ANSI code page and
            ' written as lowercase hex: the 16 hash bytes give 32 characters, two per byte (0x0A
            ' becomes "0a"). The plain value is overwritten, so later requests only ever send this
            ' hex form.
            hashedDataBytes = md5Hasher.ComputeHash(Encoding.Default.GetBytes(slnxpassword))
            For i = 0 To hashedDataBytes.Length - 1
                sBuilder.AppendFormat("{0:x2}", hashedDataBytes(i))
            Next

            slnxpassword = sBuilder.ToString()

            sftpuser = oNode.SelectSingleNode("ftpuser").InnerText
            sftppassword = oNode.SelectSingleNode("ftppassword").InnerText
            sftpserver = oNode.SelectSingleNode("ftpserver").InnerText
        Next
        ' Maximum acts as the polling period in milliseconds, because the tick handler advances
        ' the bar by the timer interval; the string is converted implicitly, so time must be a
        ' whole number.
        Me.ProgressBar1.Maximum = timeprogress
        ' This writer must be closed before cargaxmlprinters opens another one on the same file,
        ' since StreamWriter lets only readers share the open file and a second writer would
        ' throw.
        log.Close()



        cargaxmlprinters()

        ' UCase above makes on/On/ON all match; any value other than ON or OFF leaves the buttons
        ' in their designer state and the service stopped.
        If sautoiniciar = "OFF" Then
            btnstop.BackColor = Color.FromArgb(255, 0, 0)
            btnstart.BackColor = Color.FromArgb(200, 200, 200)
        End If

        If sautoiniciar = "ON" Then

            btnstop.BackColor = Color.FromArgb(255, 0, 0)
            btnstart.BackColor = Color.FromArgb(200, 200, 200)

            ' PerformClick runs the start handler, which enables the timer, and then minimizes the
            ' window out of the taskbar.
            btnstart.PerformClick()
            btniconitar.PerformClick()
        End If
    End Sub
    ''' <summary>
    ''' Stopping only disables the timer and resets the bar; the red stop button and grey start
    ''' button are the visible state.
    ''' </summary>
    Private Sub btnstop_Click(sender As Object, e As EventArgs) Handles btnstop.Click
        Dim log As New System.IO.StreamWriter(rutaLOG, True)
        btnstop.BackColor = Color.FromArgb(255, 0, 0)
        btnstart.BackColor = Color.FromArgb(200, 200, 200)
        ProgressBar1.Value = 0
        tmrCheckweb.Enabled = False
        Dim fechahoy As String = DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss")
        sTextoLOG = fechahoy & " - STOP SERVICE"
        log.WriteLine(sTextoLOG)

        txtLOG.Text = txtLOG.Text & vbCrLf & sTextoLOG
        log.Close()
    End Sub
    ''' <summary>
    ''' The timer starts from an empty bar, so the first poll comes only after a full cycle, not
    ''' immediately.
    ''' </summary>
    Private Sub btnstart_Click(sender As Object, e As EventArgs) Handles btnstart.Click
        Dim log As New System.IO.StreamWriter(rutaLOG, True)
        btnstop.BackColor = Color.FromArgb(200, 200, 200)
        btnstart.BackColor = Color.FromArgb(0, 255, 0)
        ProgressBar1.Value = 0
        tmrCheckweb.Enabled = True
        Dim fechahoy As String = DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss")
        sTextoLOG = fechahoy & " - START SERVICE"
        log.WriteLine(sTextoLOG)

        txtLOG.Text = txtLOG.Text & vbCrLf & sTextoLOG
        log.Close()
    End Sub
    ''' <summary>
    ''' Runs one poll. For each printer row it posts the login form to the server's index.php with
    ''' that printer's name, then saves and parses the XML reply, shows the login name and hands
    ''' every printjob node to imprimirficheroftp. The timer stays disabled for the whole poll and
    ''' is re-enabled in Finally, so an exception still closes the log and restores polling.
    ''' </summary>
    Private Sub LeerTrabajosweb()
        Dim cadena, fechahoy As String
        Dim log As New System.IO.StreamWriter(rutaLOG, True)

        tmrCheckweb.Enabled = False
        ProgressBar1.Value = 0

        ' The list shows only the jobs seen in the current poll.
        ListBox1.Items.Clear()

        Dim n As DateTime = Now
        Label2.Text = "Documentos a imprimir " & n

        Dim impresora As String
        Dim impresoratipo As String
        Dim host As String
        Dim xmlwork As New XmlDocument

        Dim request As HttpWebRequest
        Dim response As HttpWebResponse
        Dim reader As StreamReader
        Dim datastream As Stream

        ' One cookie container serves the whole poll, so a cookie set by the first printer's reply
        ' is sent with the requests for the later printers.
        Dim cookieJar As New System.Net.CookieContainer
        Dim data As String
        Dim encoding As System.Text.UTF8Encoding
        Dim byteData As Byte()

        ' The username is URL-escaped, while the password needs no escaping because it is already
        ' hex (only 0-9 and a-f); the body is the same for every printer, so it is encoded once.
        data = "lnx_username=" & Uri.EscapeDataString(slnxusername) & "&lnx_password=" & slnxpassword & "&lnx_module=print"
        encoding = New UTF8Encoding
        byteData = encoding.GetBytes(data)

        Try
            '============================================================================
            If Rejilla.Rows.Count > 0 Then
                For i = 0 To Rejilla.Rows.Count - 1
                    impresora = Rejilla.Rows(i).Cells(0).Value
                    impresoratipo = Rejilla.Rows(i).Cells(2).Value


                    ' index.php is appended to surlxml directly, so the configured server path
                    ' must already end with a slash.
                    host = surlxml & "index.php?printer=" & impresora

                    request = DirectCast(WebRequest.Create(host), HttpWebRequest)
                    ' Credentials are attached only when a web user is configured; an empty
                    ' webuser sends none.
                    If surlusername <> "" Then
                        request.Credentials = New Net.NetworkCredential(surlusername, surlpassword)
                    End If

                    request.Method = "POST"
                    request.KeepAlive = True
                    request.CookieContainer = cookieJar
                    request.ContentType = "application/x-www-form-urlencoded"
                    request.Referer = host
                    request.UserAgent = "Mozilla/5.0 (Windows; U; Windows NT 6.1; ru; rv:1.9.2.3) Gecko/20100401 Firefox/4.0 (.NET CLR 3.5.30729)"
                    ' ContentLength has to be set before GetRequestStream is called, and it equals
                    ' the encoded byte count.
                    request.ContentLength = byteData.Length
                    datastream = request.GetRequestStream
                    datastream.Write(byteData, 0, byteData.Length)
                    datastream.Close()

                    response = DirectCast(request.GetResponse, HttpWebResponse)

                    ' Reply cookies are copied into the jar so that the next printer's request
                    ' carries them.
                    cookieJar.Add(response.Cookies)
                    reader = New StreamReader(response.GetResponseStream)
                    cadena = reader.ReadToEnd()
                    response.Close()


                    txtXMLviewer.Text = cadena
                    ' temporal.xml is overwritten for each printer, so it only holds the last
                    ' reply. Parsing uses the viewer text, so a reply that is not XML throws here
                    ' and ends the poll through Finally.
                    Dim writerXML As New StreamWriter(Application.StartupPath & "\temp\temporal.xml")

                    writerXML.Write(txtXMLviewer.Text)
                    writerXML.Close()
                    xmlwork.LoadXml(txtXMLviewer.Text)
                    Dim Nodes As XmlNodeList = xmlwork.DocumentElement.SelectNodes("/obbemex/userparam")
                    ' If there are several userparam nodes, the last display name is the one
                    ' shown.
                    For Each oNode As XmlNode In Nodes
                        lblLogin.Text = "Login: " & oNode.SelectSingleNode("lnxuserdisplay").InnerText
                    Next

                    Dim NodesPrintjob As XmlNodeList = xmlwork.DocumentElement.SelectNodes("/obbemex/printjob")
                    For Each oNode As XmlNode In NodesPrintjob
                        ListBox1.Items.Add(impresora & " - " & oNode.SelectSingleNode("jobfile").InnerText)
                        ' The download and printing happen before the log line, so "Printing" is
                        ' logged after the attempt; the type passed is the polled row's type.
                        imprimirficheroftp(impresora, oNode.SelectSingleNode("jobfile").InnerText, impresoratipo)
                        fechahoy = DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss")
                        sTextoLOG = fechahoy & " - Printing: " & impresora & " [" & oNode.SelectSingleNode("jobfile").InnerText & "]"
                        log.WriteLine(sTextoLOG)
                        txtLOG.Text = txtLOG.Text & vbCrLf & sTextoLOG
                    Next
                Next

            End If
        Finally
            log.Close()

            ' The bar was reset at the start, so after this pause the next poll still waits a full
            ' cycle.
            System.Threading.Thread.Sleep(500)
            tmrCheckweb.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Downloads one job file from the FTP server into spool, prints it for every grid row with the
    ''' same printer name, and posts killjob for it. A failed path check or download, or an empty
    ''' grid, shows a message box and returns without printing or posting killjob. Both exits return
    ''' an empty string, which the caller ignores.
    ''' </summary>
    Private Function imprimirficheroftp(ByVal impresora As String, ByVal nombrefichero As String, ByVal impresoratipo As String)
        Dim host As String
        Dim rutadestino As String
        Dim impresoranombre As String
        Dim impresorawindows As String
        Dim cookieJar As System.Net.CookieContainer
        Dim data As String
        Dim request As HttpWebRequest
        Dim response As HttpWebResponse
        Dim reader As StreamReader
        Dim datastream As Stream

        ' Each job gets a fresh cookie jar, so the killjob requests do not reuse the poll's
        ' cookies; they send the same login form instead.
        data = "lnx_username=" & Uri.EscapeDataString(slnxusername) & "&lnx_password=" & slnxpassword & "&lnx_module=print"
        cookieJar = New Net.CookieContainer
        Dim encoding As New System.Text.UTF8Encoding
        Dim byteData As Byte() = encoding.GetBytes(data)

        host = sftpserver & "/" & nombrefichero
        rutadestino = Application.StartupPath & "\spool\" & nombrefichero
        Try
            ' GetFullPath resolves relative segments, so "..\cfpc.xml" ends up outside spool and
            ' is refused, while "a.pdf" stays inside. The length test rejects an empty name, which
            ' resolves to the spool folder itself, and invalid path characters make GetFullPath
            ' throw, which leads to the same error.
            Dim spoolbase As String = Path.GetFullPath(Application.StartupPath & "\spool\")
            rutadestino = Path.GetFullPath(rutadestino)
            If Not rutadestino.StartsWith(spoolbase, StringComparison.OrdinalIgnoreCase) OrElse rutadestino.Length = spoolbase.Length Then
                msgerror = "Error descargando " & nombrefichero
                GoTo error1
            End If
        Catch ex As Exception
            msgerror = "Error descargando " & nombrefichero
            GoTo error1
        End Try
        Try
            ' The download address is sftpserver, a slash and the file name, and the FTP user and
            ' password are sent with it.
            My.Computer.Network.DownloadFile(host, rutadestino, sftpuser, sftppassword)
        Catch ex As Exception
            msgerror = "Error descargando " & nombrefichero
            GoTo error1
        End Try

        If Rejilla.Rows.Count > 0 Then
            For i = 0 To Rejilla.Rows.Count - 1

                impresoranombre = Rejilla.Rows(i).Cells(0).Value

                ' Every matching row is processed, so a printer name listed twice prints the job
                ' twice and posts killjob twice.
                If impresora = impresoranombre Then

                    impresorawindows = Rejilla.Rows(i).Cells(1).Value
                    Dim enimpresion As Boolean = False
                    ' TXT jobs are XML ticket descriptions that PD_Ticket draws; PDF jobs are
                    ' handed to the shell.
                    If impresoratipo = "TXT" Then
                        imprimirticket(rutadestino, impresorawindows)
                    End If

                    If impresoratipo = "PDF" Then
                        Using myProcess As New Process
                            myProcess.StartInfo.FileName = rutadestino
                            myProcess.StartInfo.Verb = "PrintTo"
                            ' The PrintTo verb takes the Windows printer name as its argument, and
                            ' the quotes keep names with spaces in one piece.
                            myProcess.StartInfo.Arguments = ControlChars.Quote & Rejilla.Rows(i).Cells(1).Value & ControlChars.Quote
                            myProcess.StartInfo.CreateNoWindow = True
                            myProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden

                            If myProcess.Start() Then
                                ' WaitForExit returns False if the process is still running after
                                ' 5 seconds, and that marks the file as still printing.
                                enimpresion = Not myProcess.WaitForExit(5000)
                            Else
                                ' The shell handed the file to a viewer that was already running.
                                enimpresion = True
                            End If
                            myProcess.Close()
                        End Using

                    End If
                    ' A file still being printed stays in the spool, which is emptied at the next start.
                    If Not enimpresion Then File.Delete(rutadestino)

                    Dim cadena As String

                    ' killjob is posted for any type, including types other than TXT or PDF that
                    ' were never printed; its reply is stored and shown but never parsed.
                    host = surlxml & "index.php?killjob=" & nombrefichero
                    request = DirectCast(WebRequest.Create(host), HttpWebRequest)
                    If surlusername <> "" Then
                        request.Credentials = New Net.NetworkCredential(surlusername, surlpassword)
                    End If
                    request.Method = "POST"
                    request.KeepAlive = True
                    request.CookieContainer = cookieJar
                    request.ContentType = "application/x-www-form-urlencoded"
                    request.Referer = surlxml
                    request.UserAgent = "Mozilla/5.0 (Windows; U; Windows NT 6.1; ru; rv:1.9.2.3) Gecko/20100401 Firefox/4.0 (.NET CLR 3.5.30729)"
                    request.ContentLength = byteData.Length
                    datastream = request.GetRequestStream
                    datastream.Write(byteData, 0, byteData.Length)
                    datastream.Close()

                    response = DirectCast(request.GetResponse, HttpWebResponse)

                    cookieJar.Add(response.Cookies)

                    reader = New StreamReader(response.GetResponseStream)
                    cadena = reader.ReadToEnd()
                    response.Close()
                    txtXMLviewer.Text = cadena

                    Dim writerXML As New StreamWriter(Application.StartupPath & "\temp\temporal.xml")

                    writerXML.Write(txtXMLviewer.Text)
                    writerXML.Close()

                End If
            Next
            ' Returning here skips the error label; getting here means the grid had rows, even if
            ' none of them matched.
            Return ""

        Else
            msgerror = "Error: no existen impresoras"
            GoTo error1

        End If

' Common error exit. It shows msgerror and then clears it; the message box is modal, so the poll
' waits until it is dismissed.
error1:
        MessageBox.Show(msgerror)
        msgerror = ""

        Return ""
    End Function

    ''' <summary>
    ''' Each tick adds the timer interval in milliseconds to the bar, capped at Maximum, and the
    ''' tick after the bar is full resets it and polls. With a Maximum of 30000 and an Interval of
    ''' 1000, the bar fills on the 30th tick and the 31st tick polls.
    ''' </summary>
    Private Sub tmrCheckweb_Tick(sender As Object, e As EventArgs) Handles tmrCheckweb.Tick
        If ProgressBar1.Value < ProgressBar1.Maximum Then
            ProgressBar1.Value = Math.Min(ProgressBar1.Value + tmrCheckweb.Interval, ProgressBar1.Maximum)
        Else
            ProgressBar1.Value = 0
            LeerTrabajosweb()
        End If


    End Sub

    ''' <summary>
    ''' The progress bar spans the full width, and the grid and list leave 170 pixels beside them.
    ''' </summary>
    Private Sub frmprincipal_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        Me.ProgressBar1.Left = 0
        Me.ProgressBar1.Width = Me.Width
        Me.Rejilla.Width = Me.Width - 170
        Me.ListBox1.Width = Me.Width - 170
    End Sub

    ''' <summary>
    ''' After btniconitar hides the window from the taskbar, double-clicking the tray icon is how it
    ''' comes back; it only acts when the window is minimized.
    ''' </summary>
    Private Sub NotifyIcon1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        ' If the form is minimized then Restore it back to normal. 
        If (Me.WindowState = FormWindowState.Minimized) Then
            Me.WindowState = FormWindowState.Normal
            Me.ShowInTaskbar = True
            Me.BringToFront()
        End If
    End Sub

    Private Sub btniconitar_Click(sender As Object, e As EventArgs) Handles btniconitar.Click
        Me.WindowState = FormWindowState.Minimized
        Me.ShowInTaskbar = False
    End Sub

    ''' <summary>
    ''' The default button is No, so pressing Enter keeps the application running; No cancels the
    ''' close, and polling continues.
    ''' </summary>
    Private Sub frmprincipal_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        Dim n As DialogResult = MessageBox.Show("¿Desa salir de la aplicación?", _
            "saliendo", MessageBoxButtons.YesNo, _
            MessageBoxIcon.Question, _
            MessageBoxDefaultButton.Button2)

        If n = DialogResult.Yes Then
            e.Cancel = False

            Me.Dispose()
        Else
            e.Cancel = True
        End If

    End Sub


    ''' <summary>
    ''' The file path reaches PrintPage through the shared ticketxml_ruta, since the event has no
    ''' parameter for it. Print raises PrintPage synchronously, so the path can be cleared as soon
    ''' as Print returns. It always returns "OK".
    ''' </summary>
    Private Function imprimirticket(ficheroticket As String, impresorawindows As String)
        ticketxml_ruta = ficheroticket
        PD_Ticket.PrinterSettings.PrinterName = impresorawindows
        PD_Ticket.Print()
        ticketxml_ruta = ""
        Return "OK"
    End Function

    ''' <summary>
    ''' Draws every lineprint node of the ticket XML on one page; only string lines produce output.
    ''' </summary>
    Private Sub PD_Ticket_PrintPage(sender As System.Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PD_Ticket.PrintPage
        Dim fontname As String
        Dim line_align As String
        Dim printControlType As String
        Dim linetext As String
        Dim fontsize As Integer
        Dim fontstyletext As String
        Dim xpos As Integer
        Dim ypos As Integer


        Dim formatoString As New StringFormat
        formatoString.Alignment = StringAlignment.Near

        Dim doc As New XmlDocument()


        doc.Load(ticketxml_ruta)
        Dim Nodes As XmlNodeList = doc.DocumentElement.SelectNodes("/obbemex/lineprint")

        For Each oNode As XmlNode In Nodes
            printControlType = oNode.SelectSingleNode("linetype").InnerText

            Dim printFont As New Font("Arial", 10, FontStyle.Bold)
            ' Millimetre units make xpos and ypos distances in millimetres from the page origin,
            ' while font sizes stay in points.
            e.Graphics.PageUnit = GraphicsUnit.Millimeter

            If printControlType = "string" Then
                fontname = oNode.SelectSingleNode("font").InnerText
                ' These are implicit conversions, so fontsize, xpos and ypos must be whole
                ' numbers.
                fontsize = oNode.SelectSingleNode("fontsize").InnerText
                fontstyletext = oNode.SelectSingleNode("fontstyle").InnerText
                linetext = oNode.SelectSingleNode("textline").InnerText
                line_align = oNode.SelectSingleNode("textalign").InnerText
                xpos = oNode.SelectSingleNode("xpos").InnerText
                ypos = oNode.SelectSingleNode("ypos").InnerText

                ' A style other than Regular or Bold keeps the default Arial 10 bold created
                ' above.
                If fontstyletext = "Regular" Then
                    printFont.Dispose()
                    printFont = New Font(fontname, fontsize, FontStyle.Regular)
                End If

                If fontstyletext = "Bold" Then
                    printFont.Dispose()
                    printFont = New Font(fontname, fontsize, FontStyle.Bold)
                End If

                ' formatoString is shared by all lines, so an unrecognised textalign keeps the
                ' previous line's alignment. With a point origin, right alignment ends the text at
                ' xpos and center centres it on xpos.
                If line_align = "left" Then
                    formatoString.Alignment = StringAlignment.Near
                End If

                If line_align = "right" Then
                    formatoString.Alignment = StringAlignment.Far
                End If

                If line_align = "center" Then
                    formatoString.Alignment = StringAlignment.Center
                End If

                e.Graphics.DrawString(linetext, printFont, Brushes.Black, xpos, ypos, formatoString)

            End If

            If printControlType = "image" Then
                linetext = oNode.SelectSingleNode("textline").InnerText
                xpos = oNode.SelectSingleNode("xpos").InnerText
                ypos = oNode.SelectSingleNode("ypos").InnerText

            End If
            ' Each line's font is disposed at the end of its iteration, whether it is the default
            ' font or a replacement.
            printFont.Dispose()

        Next

        ' There is only a single page, so the whole ticket has to fit on it.
        e.HasMorePages = False
    End Sub

    ''' <summary>
    ''' Sends a fixed XML file through the same PrintPage path to a named printer, setting
    ''' ticketxml_ruta directly instead of going through imprimirticket.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        ticketxml_ruta = "c:\software\prueba.xml"
        PD_Ticket.PrinterSettings.PrinterName = "CutePDF Writer"
        PD_Ticket.Print()


    End Sub

    ''' <summary>
    ''' Hashes the UTF-16 bytes and returns Base64, so the 16 hash bytes become 24 characters ending
    ''' in "=="; this does not match the 32-character lowercase hex form used in CargaXML.
    ''' </summary>
    Public Function generarMD5(sCadena As String) As String

        Dim UE As New UnicodeEncoding()
        Dim MD5 As New MD5CryptoServiceProvider()

        ' convertirmos la cadena de entrada en un array de bytes y calculamos el hash
        Dim bytHash As Byte() = MD5.ComputeHash(UE.GetBytes(sCadena))

        ' devolvemos el hash codificado en base 64
        Return Convert.ToBase64String(bytHash)

    End Function

    ''' <summary>
    ''' Computes the same lowercase hex MD5 as CargaXML over Encoding.Default bytes and shows it
    ''' next to a stored string, so the two can be compared by eye.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim passwordToHash As String = "<test-password>"
        Dim hashPHP = "<test-password-hash>"

        ' Create a new instance of the MD5CryptoServiceProvider object.
        Dim md5Hasher As MD5 = MD5.Create()

        ' Convert the input string to a byte array and compute the hash.
        Dim hashedDataBytes As Byte() = md5Hasher.ComputeHash(Encoding.Default.GetBytes(passwordToHash))

        ' Create a new Stringbuilder to collect the bytes
        ' and create a string.
        Dim sBuilder As New StringBuilder()

        ' Loop through each byte of the hashed data 
        ' and format each one as a hexadecimal string.
        Dim i As Integer
        For i = 0 To hashedDataBytes.Length - 1
            sBuilder.AppendFormat("{0:x2}", hashedDataBytes(i))
        Next i

        ' Print the hexadecimal string.
        MsgBox("VB: " & sBuilder.ToString() & vbCr & "PHP: " & hashPHP)
    End Sub

End Class

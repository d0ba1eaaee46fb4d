''' <summary>
''' LORDARO's jobs, through its own forms on the UI thread, against the stand-ins of stubs/start.sh.
''' xunit.console passes this assembly as the program's FILE argument.
''' </summary>
Public Class LordaroTests
    ''' <summary>
    ''' The default instance, which is also the form whose txtXMLviewer RegistraFichero fills with
    ''' each server reply; the constructor shows it before every test.
    ''' </summary>
    Private ReadOnly Property Main As frmprincipal
        Get
            Return Global.LORDARO.My.MyProject.Forms.frmprincipal
        End Get
    End Property

    Private ReadOnly Property Argument As String
        Get
            ' Index 0 is the executable, so this throws IndexOutOfRangeException when the process
            ' was started without arguments.
            Return Environment.GetCommandLineArgs()(1)
        End Get
    End Property

    ''' <summary>
    ''' xUnit builds a new instance for every test, so each test starts from stubs/data.xml, with
    ''' StubServer's data restored and no files recorded, before the default main form is shown.
    ''' </summary>
    Public Sub New()
        Stubs.ResetData()
        Ui.Run(Sub() Main.Show())
    End Sub

    ''' <summary>Clicks the module's row in the main form; answer works the dialog that opens.</summary>
    Private Sub OpenModule(moduleid As String, ParamArray answers() As Action(Of Form))
        Ui.Run(Sub()
                   ' First throws InvalidOperationException when no row has that id, as for 1000,
                   ' which the main form leaves out.
                   Dim row = Main.DGVModulos.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value) = moduleid)
                   Main.DGVModulos.CurrentCell = row.Cells(1)
                   Ui.Raise(Main.DGVModulos, "OnClick", EventArgs.Empty)
               End Sub, answers)
    End Sub

    ''' <summary>Types the asset number and leaves the box, as the user does.</summary>
    Private Sub LookUpAsset(a As AssetDocumentsForm, id As Integer)
        a.txtidactivo.Text = CStr(id)
        Ui.Raise(a.txtidactivo, "OnLostFocus", EventArgs.Empty)
    End Sub

    ''' <summary>Starts a main form on cfpc.xml with text replaced, which signs in as it says, then checks it.</summary>
    Private Sub StartWith(text As String, replacement As String, check As Action(Of frmprincipal))
        ' WithConfig puts cfpc.xml back even when check fails, and Using disposes the extra form;
        ' but its sign-in still changes modlordaro's shared values, which is why tests that use
        ' this call SignInAgain afterwards.
        Stubs.WithConfig(text, replacement,
                         Sub() Ui.Run(Sub()
                                          Using f As New frmprincipal()
                                              f.Show()
                                              check(f)
                                          End Using
                                      End Sub))
    End Sub

    ''' <summary>Signs in again with the program's own cfpc.xml, as the other tests expect.</summary>
    Private Sub SignInAgain()
        Ui.Run(Sub()
                   Using f As New frmprincipal()
                       f.Show()
                   End Using
               End Sub)
    End Sub

    ''' <summary>The files the stand-in server has recorded, newest last.</summary>
    Private Function Recorded() As XmlNode()
        ' Reads the data file anew on each call, so it sees every fichero StubServer has saved
        ' since ResetData; each new fichero gets ficheros' child count plus one as its id.
        Return Stubs.Data().SelectNodes("/lnxgest/ficheros/fichero").Cast(Of XmlNode)().ToArray()
    End Function

    <Fact>
    Public Sub Start_EmptiesUploadSignsInAndListsOnlyItsModules()
        ' A file left in the upload folder must be gone once a main form has started, since
        ' SubirFichero copies every upload there and never deletes its copies.
        Dim stale As String = Path.Combine(Application.StartupPath, "upload", "stale.txt")
        File.WriteAllText(stale, "x")
        Ui.Run(Sub()
                   Using f As New frmprincipal()
                       f.Show()
                       Assert.False(File.Exists(stale))
                       Assert.Equal("Login: Administrador", f.lblLogin.Text)
                       Assert.Equal(7, modlordaro.LnxUserId)
                       ' StubServer compares the lowercased lnx_password with the user's stored
                       ' password, so this value must match data.xml for admin to be signed in.
                       Assert.Equal("958b042187a812ab5ee277cca4047236", modlordaro.slnxpassword)
                       ' The server also offers module 1000, which LORDARO does not open.
                       Dim ids = f.DGVModulos.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value))
                       Assert.Equal({"0", "2000", "4000", "20000"}, ids)
                       Assert.Equal(Argument, f.txtrutafichero.Text)
                       Assert.Equal("http://127.0.0.1:8765/index.php", f.lblsurlxml.Text)
                       ' temporal.xml keeps the server's raw modules reply, which still lists
                       ' 1000, so that module is dropped by the program and not by the server.
                       Assert.Contains("<moduleid>1000</moduleid>", File.ReadAllText(Path.Combine(Application.StartupPath, "temp", "temporal.xml")))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub Start_WithDateAndSubject_TurnsUnderscoreSlashIntoSpaces()
        ' Each "_/" in the date and subject arguments becomes a space, so "Factura_/de_/enero"
        ' gives "Factura de enero". Only the end is checked, because Program.Main prints each
        ' dialog's text before its closing values line.
        Dim output As String = Ui.RunSelf("/tmp/a.pdf", "2021-02-01_/10:00", "Factura_/de_/enero")
        Assert.EndsWith("/tmp/a.pdf|2021-02-01 10:00|Factura de enero" & Environment.NewLine, output)
    End Sub

    <Fact>
    Public Sub Start_WithoutFile_AsksForOneAndEndsOnCancel()
        ' With no arguments, Program.Main answers the file dialog with Ok and then with Cancel.
        Dim output As String = Ui.RunSelf()
        Dim lines = output.Split({Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries)
        Assert.Equal("Seleccione archivo", lines(0))
        ' Two lines: the file request and Program.Main's closing values line, so no further dialog
        ' came up before the program ended.
        Assert.Equal(2, lines.Length)
    End Sub

    <Fact>
    Public Sub Start_WithBadLogin_ShowsNoUserAndNoModules()
        ' With the wrong password StubServer answers with only an error element, so nobody is
        ' signed in and no module is listed.
        StartWith("<lnxpassword>lordaro<", "<lnxpassword>wrong<",
                  Sub(f)
                      Assert.Equal("Login", f.lblLogin.Text)
                      Assert.Equal(0, f.DGVModulos.Rows.Count)
                      Assert.Contains("<error>", f.txtXMLviewer.Text)
                  End Sub)
        ' The failed sign-in changed modlordaro's shared values, so the default configuration
        ' signs in again for the tests that follow.
        SignInAgain()
    End Sub

    <Fact>
    Public Sub Start_WithAPlusInTheUserName_SignsInSearchesAndUploads()
        ' A plus must reach the server escaped. StubServer turns "+" into a space before
        ' unescaping, so "ana+lopez" sent raw would arrive as "ana lopez" and fail. Escaped as
        ' "ana%2Blopez", it decodes back unchanged. Each later module checks one more request made
        ' with this login.
        Try
            StartWith("<lnxuser>admin<", "<lnxuser>ana+lopez<",
                      Sub(f)
                          Assert.Equal("Login: Ana López", f.lblLogin.Text)
                          Assert.Equal(4, f.DGVModulos.Rows.Count)
                      End Sub)
            OpenModule("2000", Sub(f)
                                   Dim t = DirectCast(f, ThirdPartyForm)
                                   t.txttercero.Text = "VILESA"
                                   t.btnbuscatercero.PerformClick()
                                   t.btnAceptar.PerformClick()
                                   t.Close()
                               End Sub, Ui.Wait, Ui.Ok)
            ' StubServer records the signed-in user's lnxuserid; 8 rather than admin's 7 shows
            ' that the registration used the ana+lopez login.
            Assert.Equal("8", Recorded().Single()("lnxuserid").InnerText)
            OpenModule("4000", Sub(f)
                                   Dim a = DirectCast(f, AssetDocumentsForm)
                                   LookUpAsset(a, 5)
                                   Assert.Equal("Portátil oficina", a.txtactivo_nombre.Text)
                                   a.Close()
                               End Sub)
            OpenModule("20000", Sub(f)
                                    Dim x = DirectCast(f, frmxetames)
                                    x.TabControl1.SelectedTab = x.tab_albaranes
                                    x.av_txtbuscar.Text = "vilesa"
                                    x.av_btnbuscar.PerformClick()
                                    Assert.Equal(1, x.av_dgvalbaranes.Rows.Count)
                                    x.Close()
                                End Sub)
        Finally
            ' Runs even when an assertion fails, so later tests get admin's login back.
            SignInAgain()
        End Try
    End Sub

    <Fact>
    Public Sub UploadFile_LinksToNoRecordWithTheChosenOwner()
        OpenModule("0", Sub(f)
                            Dim d = DirectCast(f, frmfichero)
                            ' The owners are "0" (none) and the signed-in user's id.
                            Assert.Equal({"0", "7"}, d.CBPropietario.Items.Cast(Of KeyValuePair(Of String, String))().Select(Function(i) i.Key))
                            d.txtdescripcion.Text = "Albarán firmado"
                            ' Index 1 is the signed-in user's id, "7", which the recorded
                            ' fichero_idpropietario must then show.
                            d.CBPropietario.SelectedIndex = 1
                            d.btnsubirsolofichero.PerformClick()
                            d.Close()
                        End Sub, Ui.Wait, Ui.Ok)
        Assert.Equal({"Subir fichero", "Subiendo fichero", "Fichero subido"}, Ui.Dialogs)
        Dim fichero As XmlNode = Recorded().Single()
        Assert.Equal("Albarán firmado", fichero("fichero_descripcion").InnerText)
        Assert.Equal("7", fichero("fichero_idpropietario").InnerText)
        ' RegistraFichero posts every fichero_* field, even an empty one, and StubServer stores
        ' each of them, so the unlinked fields exist with empty text instead of being absent.
        Assert.Equal("", fichero("fichero_loc_module").InnerText)
        Assert.Equal("", fichero("fichero_loc_idlinea0").InnerText)
    End Sub

    <Fact>
    Public Sub ThirdParty_FindsTheTerceroAndUploadsLinkedToIt()
        OpenModule("2000", Sub(f)
                               Dim t = DirectCast(f, ThirdPartyForm)
                               t.txttercero.Text = "VILESA"
                               t.btnbuscatercero.PerformClick()
                               ' Cells(3) of the first row holds the name of the tercero that
                               ' matched "VILESA"; StubServer returns any tercero with a child
                               ' whose text contains the search, ignoring case.
                               Assert.Equal("Vidrios Levante S.L.", t.DataGridView1.Rows(0).Cells(3).Value)
                               t.btnAceptar.PerformClick()
                               t.Close()
                           End Sub, Ui.Wait, Ui.Ok)
        Assert.Equal({"Tercero", "Subiendo fichero", "Fichero subido"}, Ui.Dialogs)
        Dim fichero As XmlNode = Recorded().Single()
        Assert.Equal("terceros", fichero("fichero_loc_module").InnerText)
        Assert.Equal("103", fichero("fichero_loc_idlinea0").InnerText)
        ' No owner was chosen here, so the owner goes as "0", the none entry.
        Assert.Equal("0", fichero("fichero_idpropietario").InnerText)
    End Sub

    <Fact>
    Public Sub Asset_ShowsItWithDayMonthYearDatesAndUploadsLinkedToIt()
        OpenModule("4000", Sub(f)
                               Dim a = DirectCast(f, AssetDocumentsForm)
                               ' An asset with no expiry date shows none.
                               LookUpAsset(a, 12)
                               Assert.Equal("04/05/2020", a.txtactivo_falta.Text)
                               Assert.Equal("", a.txtactivo_vencimiento.Text)
                               LookUpAsset(a, 5)
                               Assert.Equal("Portátil oficina", a.txtactivo_nombre.Text)
                               Assert.Equal("15/03/2021", a.txtactivo_falta.Text)
                               Assert.Equal("14/03/2024", a.txtactivo_vencimiento.Text)
                               a.btnactivo_Aceptar.PerformClick()
                               a.Close()
                           End Sub, Ui.Yes, Ui.Wait, Ui.Ok)
        ' With no date and subject the description is blank, so Aceptar asks first.
        Assert.Equal({"Gestión y soporte", "¿Desea subir el archivo sin descripción?", "Subiendo fichero", "Fichero subido"}, Ui.Dialogs)
        Dim fichero As XmlNode = Recorded().Single()
        Assert.Equal("IT_ACTIVO", fichero("fichero_loc_module").InnerText)
        Assert.Equal("5", fichero("fichero_loc_idlinea0").InnerText)
    End Sub

    <Fact>
    Public Sub Asset_NotFoundUnansweredOrNoDescription_UploadsNothing()
        OpenModule("4000", Sub(f)
                               Dim a = DirectCast(f, AssetDocumentsForm)
                               ' Answering the blank-description question with No leaves nothing
                               ' uploaded.
                               LookUpAsset(a, 5)
                               a.btnactivo_Aceptar.PerformClick()
                               ' Asset 3 is not in StubServer's data, which answers with an activo
                               ' whose id is 0; the form reports "Activo no encontrado" and clears
                               ' the name, and Aceptar then refuses.
                               LookUpAsset(a, 3)
                               Assert.Equal("", a.txtactivo_nombre.Text)
                               a.btnactivo_Aceptar.PerformClick()
                               ' Asset 5 is chosen again first, so the final refusal shows that a
                               ' lookup answered with only an error drops the asset chosen before.
                               LookUpAsset(a, 5)
                               ' The server stops taking this login, so the next lookup gets no activo.
                               Dim data As XmlDocument = Stubs.Data()
                               data.SelectSingleNode("/lnxgest/users/user[username='admin']/password").InnerText = "changed"
                               ' StubServer reads its data file anew on each call, so the changed
                               ' password counts from the next lookup on; ResetData in the next
                               ' test's constructor undoes it.
                               data.Save(Stubs.DataFile)
                               LookUpAsset(a, 9)
                               a.btnactivo_Aceptar.PerformClick()
                               a.Close()
                           End Sub, Ui.No, Ui.Ok, Ui.Ok, Ui.Ok)
        Assert.Equal({"Gestión y soporte", "¿Desea subir el archivo sin descripción?", "Activo no encontrado",
                      "No se puede subir el archivo, seleccione un activo", "No se puede subir el archivo, seleccione un activo"}, Ui.Dialogs)
        Assert.Empty(Recorded())
    End Sub

    <Fact>
    Public Sub Documentation_FindsTheEntryAndUploadsLinkedToIt()
        OpenModule("4000", Sub(f)
                               Dim a = DirectCast(f, AssetDocumentsForm)
                               ' The documentation tab searches with documsearch, whose matches
                               ' StubServer nests under output/docum.
                               a.TabControl1.SelectedTab = a.TabPage2
                               a.txtdocum_buscar.Text = "manual"
                               a.btndocum_busca.PerformClick()
                               Assert.Equal("Corchonor", a.DGVDocumentacion.Rows(0).Cells(1).Value)
                               ' Button2 uploads linked to the selected entry, recorded as
                               ' lnxit_docum with the entry's id 32.
                               a.Button2.PerformClick()
                               a.Close()
                           End Sub, Ui.Wait, Ui.Ok)
        Dim fichero As XmlNode = Recorded().Single()
        Assert.Equal("lnxit_docum", fichero("fichero_loc_module").InnerText)
        Assert.Equal("32", fichero("fichero_loc_idlinea0").InnerText)
    End Sub

    <Fact>
    Public Sub Bottles_EnterSearchesEachTabAndUploadsLinkedToItsRecord()
        OpenModule("20000", Sub(f)
                                Dim x = DirectCast(f, frmxetames)
                                ' One description serves all three uploads.
                                x.txtdescripcion.Text = "Hoja de ruta"
                                For Each pestana In {(page:=x.tab_albaranes, box:=x.av_txtbuscar, search:="vilesa", aceptar:=x.av_btnaceptar),
                                                     (page:=x.tab_contratos, box:=x.cnt_txtbuscar, search:="corchonor", aceptar:=x.cnt_btnaceptar),
                                                     (page:=x.tab_retimbres, box:=x.ret_txtbuscar, search:="rt-2021", aceptar:=x.ret_btnaceptar)}
                                    x.TabControl1.SelectedTab = pestana.page
                                    pestana.box.Text = pestana.search
                                    ' Enter in each tab's search box searches without its button.
                                    ' Each Aceptar then uploads linked to that tab's record, three
                                    ' uploads in all, so three waits and three Oks follow.
                                    Ui.Raise(pestana.box, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                                    pestana.aceptar.PerformClick()
                                Next
                                x.Close()
                            End Sub, Ui.Wait, Ui.Ok, Ui.Wait, Ui.Ok, Ui.Wait, Ui.Ok)
        Dim links = Recorded().Select(Function(r) r("fichero_loc_module").InnerText & " " & r("fichero_loc_idlinea0").InnerText)
        ' Ficheros are recorded in upload order, which follows the tab loop.
        Assert.Equal({"xetames_av 502", "xetames_contract 601", "xetames_retimbres 701"}, links)
        Assert.Equal("Hoja de ruta", Recorded()(0)("fichero_descripcion").InnerText)
    End Sub

    <Fact>
    Public Sub Bottles_AceptarWithEmptyDescription_AsksForIt()
        OpenModule("20000", Sub(f)
                                Dim x = DirectCast(f, frmxetames)
                                x.TabControl1.SelectedTab = x.tab_contratos
                                x.cnt_txtbuscar.Text = "corchonor"
                                x.cnt_btnbuscar.PerformClick()
                                ' Blank text counts as no description, so Aceptar asks for one and
                                ' uploads nothing, as the single recorded fichero shows.
                                x.txtdescripcion.Text = "  "
                                x.cnt_btnaceptar.PerformClick()
                                ' With the contract found, the search box may be emptied.
                                x.cnt_txtbuscar.Text = ""
                                x.txtdescripcion.Text = "Contrato firmado"
                                ' The upload still links to contract 601 even though the search
                                ' box is now empty.
                                x.cnt_btnaceptar.PerformClick()
                                x.Close()
                            End Sub, Ui.Ok, Ui.Wait, Ui.Ok)
        Assert.Equal({"Gestión Botellas", "Escriba la descripción del fichero", "Subiendo fichero", "Fichero subido"}, Ui.Dialogs)
        Assert.Equal("xetames_contract 601", Recorded().Select(Function(r) r("fichero_loc_module").InnerText & " " & r("fichero_loc_idlinea0").InnerText).Single())
    End Sub

    <Fact>
    Public Sub Bottles_SearchWithAnAmpersand_FindsJustThatName()
        OpenModule("20000", Sub(f)
                                Dim x = DirectCast(f, frmxetames)
                                For Each pestana In {(page:=x.tab_albaranes, box:=x.av_txtbuscar, buscar:=x.av_btnbuscar, grid:=x.av_dgvalbaranes, id:="504"),
                                                     (page:=x.tab_contratos, box:=x.cnt_txtbuscar, buscar:=x.cnt_btnbuscar, grid:=x.cnt_dgvcontratos, id:="603")}
                                    x.TabControl1.SelectedTab = pestana.page
                                    ' An unescaped & would split the form body when StubServer
                                    ' reads it, sending lnx_search as "García " and matching more
                                    ' records. Exactly one id per grid shows that the name arrived
                                    ' whole.
                                    pestana.box.Text = "García & Martín"
                                    pestana.buscar.PerformClick()
                                    Assert.Equal({pestana.id}, pestana.grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value)))
                                Next
                                x.Close()
                            End Sub)
    End Sub

    <Fact>
    Public Sub Upload_SendsTheFileByFtpAndRegistersIt_OrSaysItFailed()
        OpenModule("0", Sub(f)
                            ' The first upload sends Argument, the path the main form took from
                            ' the command line.
                            DirectCast(f, frmfichero).btnsubirsolofichero.PerformClick()
                            ' SubirFichero's IO.File.Copy throws for this path, so it shows "No se
                            ' ha podido subir el fichero" with the error and closes before any
                            ' registration.
                            modlordaro.LNX_ruta_fichero_subir = "/nonexistent/file.pdf"
                            DirectCast(f, frmfichero).btnsubirsolofichero.PerformClick()
                            ' modlordaro is shared module state, so the path is put back for the
                            ' tests that follow.
                            modlordaro.LNX_ruta_fichero_subir = Argument
                            ' The failed upload closes only the upload dialog; the file form stays
                            ' open.
                            Assert.True(f.Visible)
                            f.Close()
                        End Sub, Ui.Wait, Ui.Ok, Ui.Wait, Ui.Ok)
        Assert.Equal("Fichero subido", Ui.Dialogs(2))
        Assert.StartsWith("No se ha podido subir el fichero", Ui.Dialogs(4))
        Dim fichero As XmlNode = Recorded().Single()
        Dim nombreftp As String = fichero("fichero_nombreftp").InnerText
        ' The FTP name is a new Guid plus the source file's extension, here .exe, since Argument
        ' is this test assembly.
        Assert.EndsWith(".exe", nombreftp)
        Assert.Equal("LORDARO.Tests.exe", fichero("fichero_nombre").InnerText)
        ' Matching bytes show that the FTP folder received the whole file under that name.
        Assert.Equal(File.ReadAllBytes(Argument), File.ReadAllBytes(Path.Combine(Stubs.FtpFolder, nombreftp)))
        ' RegistraFichero saves each reply to temporal.xml; with one fichero recorded, StubServer
        ' answers with id 1.
        Assert.Contains("<id>1</id>", File.ReadAllText(Path.Combine(Application.StartupPath, "temp", "temporal.xml")))
    End Sub
End Class

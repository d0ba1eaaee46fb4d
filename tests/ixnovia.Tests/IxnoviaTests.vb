''' <summary>
''' ixnovia's jobs, through its own forms on the UI thread, against the stand-ins of stubs/start.sh.
''' </summary>
Public Class IxnoviaTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets a new instance of this class under xunit, so this window is opened by the
    ''' constructor and disposed by Dispose once per test.
    ''' </summary>
    Private form As frmprincipal
    ''' <summary>
    ''' The form appends to this file; tests read it only after Ui.Run has returned, when the UI
    ''' thread has finished writing.
    ''' </summary>
    Private ReadOnly Log As String = Path.Combine(Application.StartupPath, "registrolog.txt")
    Private ReadOnly Spool As String = Path.Combine(Application.StartupPath, "spool")

    ''' <summary>
    ''' Stub data is reset before the window opens, so every test starts with the same queue; no
    ''' answers are given, so any dialog that opens here is answered Cancel.
    ''' </summary>
    Public Sub New()
        Stubs.ResetData()
        Ui.Run(Sub()
                   form = New frmprincipal()
                   form.Show()
               End Sub)
    End Sub

    ''' <summary>
    ''' The form was created on Ui's UI thread, so it is disposed there too rather than on the
    ''' test's thread.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Ui.Run(Sub() form.Dispose())
    End Sub

    ''' <summary>
    ''' Counts the jobs still queued in the stub data; a job leaves this list once the client has
    ''' taken it off the queue.
    ''' </summary>
    Private Function QueuedJobs() As Integer
        Return Stubs.Data().SelectNodes("/lnxgest/printjobs/printjob").Count
    End Function

    ''' <summary>Starts a print client on cfpc.xml with text replaced, polls once, stops, then checks it.</summary>
    Private Sub PollOnceWith(text As String, replacement As String, check As Action(Of frmprincipal))
        ' The shared form was opened before WithConfig changed the configuration, so this one-poll
        ' run builds its own form inside the lambda.
        Stubs.WithConfig(text, replacement,
                         Sub() Ui.Run(Sub()
                                          Using f As New frmprincipal()
                                              f.Show()
                                              f.btnstart.PerformClick()
                                              ' The server's reply appears in txtXMLviewer at the
                                              ' end of a poll, so non-empty text marks the first
                                              ' poll as done; WaitFor pumps messages so the poll
                                              ' timer can tick while this lambda holds the UI
                                              ' thread.
                                              Ui.WaitFor(Function() f.txtXMLviewer.Text <> "", 20)
                                              ' Stopping before check keeps a second poll from
                                              ' changing the fields being checked.
                                              f.btnstop.PerformClick()
                                              check(f)
                                          End Using
                                      End Sub))
    End Sub

    <Fact>
    Public Sub Start_EmptiesTheSpoolListsThePrintersAndLogs()
        ' A leftover file in the spool shows whether opening the window empties it.
        File.WriteAllText(Path.Combine(Spool, "old.xml"), "x")
        Ui.Run(Sub()
                   Using f As New frmprincipal()
                       f.Show()
                       Assert.Empty(Directory.GetFiles(Spool))
                       Assert.True(Directory.Exists(Path.Combine(Application.StartupPath, "temp")))
                       ' Each grid row becomes its cell values joined by spaces, giving one string
                       ' per printer to compare in order.
                       Dim rows = f.Rejilla.Rows.Cast(Of DataGridViewRow)().Select(Function(r) String.Join(" ", r.Cells.Cast(Of DataGridViewCell)().Select(Function(c) c.Value)))
                       Assert.Equal({"TICKET1 LNXTICKET TXT", "PDF1 LNXTICKET PDF"}, rows)
                       ' The password goes to the server as the lowercase hex MD5 of its text.
                       Assert.Equal("cd0783af812b39640abb1b71480831f8", Module1.slnxpassword)
                       ' The bar's maximum follows the configured time, which is 5000 here;
                       ' PollOnceWith swaps exactly that value.
                       Assert.Equal(5000, f.ProgressBar1.Maximum)
                       Assert.Contains(" - ADD Printer: PDF1 [LNXTICKET] Type: PDF", f.txtLOG.Text)
                       Assert.Contains(" - ADD Printer: PDF1 [LNXTICKET] Type: PDF", File.ReadAllText(Log))
                       ' Opening the window alone does not start polling; only START enables the
                       ' timer.
                       Assert.False(f.tmrCheckweb.Enabled)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub StartAndStop_TurnThePollTimerOnAndOff()
        Ui.Run(Sub()
                   form.btnstart.PerformClick()
                   Assert.True(form.tmrCheckweb.Enabled)
                   ' At 300 of 5000 the bar has visibly advanced, so the timer has ticked several
                   ' times before STOP.
                   Ui.WaitFor(Function() form.ProgressBar1.Value >= 300, 10)
                   form.btnstop.PerformClick()
                   Assert.False(form.tmrCheckweb.Enabled)
                   Assert.Equal(0, form.ProgressBar1.Value)
               End Sub)
        ' Read after Run has returned, when the window has finished writing its START and STOP
        ' lines.
        Dim lines = File.ReadAllLines(Log)
        Assert.EndsWith(" - START SERVICE", lines(lines.Length - 2))
        Assert.EndsWith(" - STOP SERVICE", lines(lines.Length - 1))
    End Sub

    <Fact>
    Public Sub StartAndStop_TimeNotAMultipleOf100_StillFillsTheBarAndPolls()
        ' With 250 the bar's steps cannot all be whole hundreds; the login label proves a poll
        ' still happened within the 20-second wait.
        PollOnceWith("<time>5000<", "<time>250<", Sub(f) Assert.Equal("Login: Caja 1", f.lblLogin.Text))
    End Sub

    <Fact>
    Public Sub Poll_SignsInAndListsTheQueuedJobs()
        Ui.Run(Sub()
                   form.btnstart.PerformClick()
                   Ui.WaitFor(Function() form.ListBox1.Items.Count > 0, 20)
                   form.btnstop.PerformClick()
                   ' The reset data holds one queued job, listed as printer name, a dash, then
                   ' file name.
                   Assert.Equal({"TICKET1 - ticket0001.xml"}, form.ListBox1.Items.Cast(Of String)())
                   Assert.Equal("Login: Caja 1", form.lblLogin.Text)
                   Assert.StartsWith("<obbemex>", form.txtXMLviewer.Text)
                   Assert.Equal(form.txtXMLviewer.Text, File.ReadAllText(Path.Combine(Application.StartupPath, "temp", "temporal.xml")))
               End Sub)
    End Sub

    <Fact>
    Public Sub Poll_PrintsTheTicketOnItsPrinterAndTakesTheJobOffTheQueue()
        ' The PDF folder is listed beforehand so the printed file can be found as the one new
        ' name.
        Dim before As String() = Directory.GetFiles(Stubs.PdfFolder)
        Dim printed As String = Nothing
        Ui.Run(Sub()
                   form.btnstart.PerformClick()
                   ' The queue emptying shows the job was taken; printing can finish later, hence
                   ' the second wait of up to 60 seconds.
                   Ui.WaitFor(Function() QueuedJobs() = 0, 20)
                   form.btnstop.PerformClick()
                   Ui.WaitFor(Function()
                                  printed = Directory.GetFiles(Stubs.PdfFolder).Except(before).FirstOrDefault()
                                  Return printed IsNot Nothing
                              End Function, 60)
               End Sub)
        Assert.Empty(Directory.GetFiles(Spool))
        Assert.Contains(" - Printing: TICKET1 [ticket0001.xml]", File.ReadAllText(Log))
        ' With "-" as its output file, pdftotext writes the text to standard output; line feeds
        ' become spaces below so wrapped text still matches.
        Dim pdftotext As New ProcessStartInfo("pdftotext", printed & " -") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Dim text As String = Process.Start(pdftotext).StandardOutput.ReadToEnd()
        For Each line In {"BODEGAS MARTIN", "Ticket 0001", "Total 12,50 EUR"}
            Assert.Contains(line, text.Replace(vbLf, " "))
        Next
    End Sub

    <Fact>
    Public Sub Poll_FetchesAPdfJobIntoTheSpoolForTheShellToPrint()
        ' A PDF job needs both its file on the FTP side and a queue entry naming the PDF printer.
        File.WriteAllText(Path.Combine(Stubs.FtpFolder, "doc0001.pdf"), "%PDF-1.4 stand-in")
        Stubs.QueueJob("PDF1", "doc0001.pdf")
        ' Mono cannot shell-print a document (the PrintTo verb): the poll fails at that call.
        Dim failed = Assert.ThrowsAny(Of Exception)(Sub() Ui.Run(Sub()
                                                                    form.btnstart.PerformClick()
                                                                    ' WaitFor never succeeds here; it ends when the
                                                                    ' handler's exception sets Ui's failure, and Run
                                                                    ' rethrows it as the inner exception.
                                                                    Ui.WaitFor(Function() False, 20)
                                                                End Sub))
        Assert.IsType(Of ComponentModel.Win32Exception)(failed.InnerException)
        ' The file was fetched into the spool before the shell-print call failed.
        Assert.Equal("%PDF-1.4 stand-in", File.ReadAllText(Path.Combine(Spool, "doc0001.pdf")))
    End Sub

    <Fact>
    Public Sub Poll_JobThatCannotBeFetched_SaysSoAtEachPoll()
        Stubs.QueueJob("TICKET1", "missing.xml")
        ' The child process answers the first two dialogs with OK and prints their text, so the
        ' output holds one line per poll.
        Dim output As String = Ui.RunSelf()
        Assert.Equal({"Error descargando missing.xml", "Error descargando missing.xml"}, output.Split({Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries))
    End Sub

    <Fact>
    Public Sub Poll_ServerNotAnswering_ClosesTheLogAndPollsAgain()
        ' Only the server's port changes, so the poll's request gets no answer.
        Stubs.WithConfig(":8765/", ":8799/",
                         Sub()
                             Dim f As frmprincipal = Nothing
                             Dim failed = Assert.ThrowsAny(Of Exception)(Sub() Ui.Run(Sub()
                                                                                         f = New frmprincipal()
                                                                                         f.Show()
                                                                                         f.btnstart.PerformClick()
                                                                                         Ui.WaitFor(Function() False, 20)
                                                                                     End Sub))
                             Assert.IsType(Of Net.WebException)(failed.InnerException)
                             Ui.Run(Sub()
                                        ' The timer is still enabled after the failed poll, so
                                        ' polling would go on.
                                        Assert.True(f.tmrCheckweb.Enabled)
                                        f.btnstop.PerformClick()
                                        f.Dispose()
                                    End Sub)
                         End Sub)
        ' STOP SERVICE is the last line, after whatever the failed poll logged.
        Assert.EndsWith(" - STOP SERVICE", File.ReadAllLines(Log).Last())
    End Sub

    <Fact>
    Public Sub Poll_WithAPlusInTheUserName_SignsIn()
        ' The user name with a plus must still reach the server intact for the sign-in to succeed
        ' as Caja 2.
        PollOnceWith("<lnxuser>caja1<", "<lnxuser>caja+2<", Sub(f) Assert.Equal("Login: Caja 2", f.lblLogin.Text))
    End Sub

    <Fact>
    Public Sub Poll_WithBadLogin_ListsAndPrintsNothing()
        PollOnceWith("<lnxpassword>ticket<", "<lnxpassword>wrong<",
                     Sub(f)
                         Assert.Contains("<error>", f.txtXMLviewer.Text)
                         Assert.Equal("Login: ", f.lblLogin.Text)
                         Assert.Empty(f.ListBox1.Items)
                     End Sub)
        ' A failed sign-in leaves the job queued, so the count stays at one.
        Assert.Equal(1, QueuedJobs())
    End Sub

    <Fact>
    Public Sub AboutButton_ShowsTitleAndVersionUntilClosed()
        ' The answer receives the About form itself and closes it through its own button.
        Ui.Run(Sub() form.Button1.PerformClick(),
               Sub(f)
                   Dim about = DirectCast(f, acercade)
                   Assert.Equal("OBBEMEX Print Client", about.lbltitulo.Text)
                   Assert.Equal("Version: 1.0.0.0", about.lblversion.Text)
                   about.btncerrar.PerformClick()
               End Sub)
        ' The About form has no message, so Dialogs records its title.
        Assert.Equal({"Acerca de"}, Ui.Dialogs)
    End Sub

    <Fact>
    Public Sub Minimize_HidesTheWindowFromTheTaskbar()
        ' Under Xvfb with no window manager Mono cannot iconify, so WindowState stays Normal and the
        ' tray icon's double-click (which restores only a minimized window) is not reached here.
        Ui.Run(Sub()
                   form.btniconitar.PerformClick()
                   Assert.False(form.ShowInTaskbar)
               End Sub)
    End Sub

    <Fact>
    Public Sub Closing_AsksFirst_NoKeepsTheWindow()
        ' The first Close gets No and keeps the window; the second gets Yes and the window is
        ' disposed.
        Ui.Run(Sub()
                   form.Close()
                   Assert.True(form.Visible)
                   form.Close()
                   Assert.True(form.IsDisposed)
               End Sub, Ui.No, Ui.Yes)
        Assert.Equal({"¿Desa salir de la aplicación?", "¿Desa salir de la aplicación?"}, Ui.Dialogs)
    End Sub

    <Fact>
    Public Sub GenerarMD5_IsBase64OfTheMd5OfTheUtf16Text()
        ' Unlike slnxpassword's hex form, this result is Base64 text.
        Ui.Run(Sub() Assert.Equal("zhRzz4DGs/2o49/ABq3DFQ==", form.generarMD5("abc")))
    End Sub
End Class

''' <summary>
''' Test helper: runs the programs' forms on one UI thread, as the programs do, and answers the
''' dialogs they open meanwhile (message boxes and modal forms), in the order a test gives.
''' </summary>
Friend Module Ui
    Private marshal As Control
    Private answers As New Queue(Of Action(Of Form))
    Private ReadOnly seen As New HashSet(Of Form)
    Private failure As Exception

    ''' <summary>The text of each dialog seen in the last Run: a message box's message, a form's title.</summary>
    Friend ReadOnly Dialogs As New List(Of String)

    Friend ReadOnly Ok As Action(Of Form) = Sub(f) f.DialogResult = DialogResult.OK
    Friend ReadOnly Yes As Action(Of Form) = Sub(f) f.DialogResult = DialogResult.Yes
    Friend ReadOnly No As Action(Of Form) = Sub(f) f.DialogResult = DialogResult.No
    Friend ReadOnly Cancel As Action(Of Form) = Sub(f) f.DialogResult = DialogResult.Cancel
    ''' <summary>For a dialog that closes by itself (the upload dialog).</summary>
    Friend ReadOnly Wait As Action(Of Form) = Sub(f)
                                              End Sub

    ''' <summary>
    ''' Runs act on the UI thread; the n-th dialog that opens meanwhile gets the n-th answer. An
    ''' exception in act or in an event handler fails the run, and so does an answer left unused.
    ''' </summary>
    Sub Run(act As Action, ParamArray answer() As Action(Of Form))
        If marshal Is Nothing Then
            Dim ready As New Threading.ManualResetEvent(False)
            Dim thread As New Threading.Thread(
                Sub()
                    Try
                        Application.SetUnhandledExceptionMode(UnhandledExceptionMode.CatchException)
                        AddHandler Application.ThreadException, Sub(s, e) failure = e.Exception
                        marshal = New Control()
                        marshal.CreateControl()
                        Dim watcher As New Timer With {.Interval = 100}
                        AddHandler watcher.Tick, AddressOf Watch
                        watcher.Start()
                    Catch ex As Exception
                        failure = ex
                        Return
                    Finally
                        ready.Set()
                    End Try
                    Application.Run()
                End Sub)
            thread.SetApartmentState(Threading.ApartmentState.STA)
            thread.IsBackground = True
            thread.Start()
            ready.WaitOne()
            If failure IsNot Nothing Then
                marshal = Nothing
                Throw New Exception("no UI thread: " & failure.ToString(), failure)
            End If
        End If
        Dim running As IAsyncResult = marshal.BeginInvoke(
            New MethodInvoker(Sub()
                                  answers = New Queue(Of Action(Of Form))(answer)
                                  Dialogs.Clear()
                                  failure = Nothing
                                  Try
                                      act()
                                  Catch ex As Exception
                                      failure = If(failure, ex)
                                  End Try
                              End Sub))
        If Not running.AsyncWaitHandle.WaitOne(120000) Then
            Throw New TimeoutException("the UI thread is still busy; dialogs seen: " & String.Join(" | ", Dialogs))
        End If
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
        Assert.True(answers.Count = 0, "dialogs that did not open; seen: " & String.Join(" | ", Dialogs))
    End Sub

    ''' <summary>Hands each newly opened dialog to the next answer, after the tick has returned.</summary>
    Private Sub Watch(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If f.Modal AndAlso f.Visible AndAlso seen.Add(f) Then
                ' A dialog shown again (a default instance) counts anew once it has been hidden.
                AddHandler f.VisibleChanged, AddressOf Hidden
                Dialogs.Add(TextOf(f))
                Dim reply As Action(Of Form) = If(answers.Count > 0, answers.Dequeue(), Cancel)
                marshal.BeginInvoke(New MethodInvoker(Sub() Answer(reply, f)))
            End If
        Next
    End Sub

    Private Sub Hidden(sender As Object, e As EventArgs)
        Dim f = DirectCast(sender, Form)
        If Not f.Visible Then
            RemoveHandler f.VisibleChanged, AddressOf Hidden
            seen.Remove(f)
        End If
    End Sub

    ''' <summary>A failed answer fails the run, and its dialog closes so that the run goes on.</summary>
    Private Sub Answer(reply As Action(Of Form), f As Form)
        Try
            reply(f)
        Catch ex As Exception
            failure = If(failure, ex)
            f.Close()
        End Try
    End Sub

    ''' <summary>A message box's message (Mono keeps it in msgbox_text), or else the form's title.</summary>
    Function TextOf(f As Form) As String
        Dim field As Reflection.FieldInfo = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Return If(field Is Nothing, f.Text, CStr(field.GetValue(f)))
    End Function

    ''' <summary>
    ''' Pumps the UI thread's messages until done() holds, or an event handler has failed; fails
    ''' after seconds.
    ''' </summary>
    Sub WaitFor(done As Func(Of Boolean), seconds As Integer)
        Dim limit As Date = Date.Now.AddSeconds(seconds)
        Do Until failure IsNot Nothing OrElse done()
            Assert.True(Date.Now < limit, "timed out")
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
    End Sub

    ''' <summary>Prints the dialog's text, then answers it: for a test program run by RunSelf.</summary>
    Function Printing(answer As Action(Of Form)) As Action(Of Form)
        Return Sub(f)
                   Console.WriteLine(TextOf(f))
                   answer(f)
               End Sub
    End Function

    ''' <summary>Runs this test program as a process of its own and returns what it printed.</summary>
    Function RunSelf(ParamArray args() As String) As String
        ' CodeBase is where the assembly was loaded from, not xunit's shadow copy of it.
        Dim self As String = New Uri(Reflection.Assembly.GetExecutingAssembly().CodeBase).LocalPath
        Dim info As New ProcessStartInfo("mono", String.Join(" ", {self}.Concat(args))) With {
            .UseShellExecute = False, .RedirectStandardOutput = True}
        Using p As Process = Process.Start(info)
            Dim output As Threading.Tasks.Task(Of String) = p.StandardOutput.ReadToEndAsync()
            If Not p.WaitForExit(90000) Then
                p.Kill()
                Assert.True(False, "the program did not end: " & output.Result)
            End If
            Return output.Result
        End Using
    End Function

    ''' <summary>
    ''' Raises an event that has no Perform method (a grid's Click, a box's LostFocus or KeyDown)
    ''' through its protected On method, as the user's action would.
    ''' </summary>
    Sub Raise(target As Object, onMethod As String, e As EventArgs)
        target.GetType().GetMethod(onMethod, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance,
                                   Nothing, {e.GetType()}, Nothing).Invoke(target, {e})
    End Sub
End Module

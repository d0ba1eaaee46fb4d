<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The tests for ixnovia, run by xunit.console with this assembly.</summary>
Public Module Program
    ''' <summary>
    ''' Run as a process of its own (`mono ixnovia.Tests.exe`): starts the print client, presses
    ''' START and prints each dialog's text, answering OK, until two dialogs have been answered;
    ''' otherwise this run fails after a minute.
    ''' </summary>
    Sub Main()
        Ui.Run(Sub()
                   Dim form As New frmprincipal()
                   form.Show()
                   form.btnstart.PerformClick()
                   Ui.WaitFor(Function() Ui.Dialogs.Count = 2, 60)
               End Sub, Ui.Printing(Ui.Ok), Ui.Printing(Ui.Ok))
    End Sub
End Module

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The tests for LORDARO, which xunit.console runs with this assembly as the only argument, so
''' that the program sees this file as the FILE argument.
''' </summary>
Public Module Program
    ''' <summary>
    ''' Run as a process of its own (`mono LORDARO.Tests.exe [FILE DATE SUBJECT]`): starts LORDARO's
    ''' main form with these arguments, prints each dialog's text and the values read from the
    ''' arguments. Where there is no FILE, the program ends at the file dialog.
    ''' </summary>
    Sub Main()
        Dim answers As Action(Of Form)() = {}
        If Environment.GetCommandLineArgs().Length = 1 Then
            answers = {Ui.Printing(Ui.Ok), Ui.Printing(Ui.Cancel)}
        End If
        Ui.Run(Sub() Global.LORDARO.My.MyProject.Forms.frmprincipal.Show(), answers)
        Console.WriteLine(modlordaro.LNX_ruta_fichero_subir & "|" & modlordaro.varFecha & "|" & modlordaro.varAsunto)
    End Sub
End Module

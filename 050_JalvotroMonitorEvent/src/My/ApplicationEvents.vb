Namespace My

    ' Written by hand (the generated file is missing). An error that no handler of the console catches,
    ' such as the Windows service manager's (Mono does not implement it), is reported the way the
    ' console reports its own errors, and the program goes on.
    Partial Friend Class MyApplication

        Private Sub MyApplication_UnhandledException(ByVal sender As Object, ByVal e As Global.Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            e.ExitApplication = False
            CType(Me.MainForm, Global.JalvotroMonitorEvent.MainForm).SegnalaErroreInaspettato(e.Exception)
        End Sub

    End Class

End Namespace

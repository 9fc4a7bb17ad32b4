Namespace My

    ' Written by hand (the generated file is missing). The Windows service manager's error (Mono does not
    ' implement it), which no handler of the console catches, is reported the way the console reports its
    ' own errors, and the program goes on; any other unhandled error ends the program.
    Partial Friend Class MyApplication

        Private Sub MyApplication_UnhandledException(ByVal sender As Object, ByVal e As Global.Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            If TypeOf e.Exception Is NotImplementedException AndAlso e.Exception.TargetSite IsNot Nothing AndAlso
               e.Exception.TargetSite.Module.Assembly Is GetType(Global.System.ServiceProcess.ServiceController).Assembly Then
                e.ExitApplication = False
                CType(Me.MainForm, Global.JalvotroMonitorEvent.MainForm).SegnalaErroreInaspettato(e.Exception)
            End If
        End Sub

    End Class

End Namespace

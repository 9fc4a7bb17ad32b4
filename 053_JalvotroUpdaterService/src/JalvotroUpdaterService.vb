Imports System.ServiceProcess
Imports System.Threading

''' <summary>
''' The Windows service that runs the update server. Started with "/console" (or from a console
''' session) it runs in the foreground until Ctrl+C.
''' </summary>
Public Class JalvotroUpdaterService
    Inherits ServiceBase

    Private server As UpdateServer

    Public Sub New()
        Me.ServiceName = "JalvotroUpdaterService"
    End Sub

    Public Shared Sub Main(ByVal args As String())
        Dim service As New JalvotroUpdaterService()
        If Environment.UserInteractive OrElse args.Contains("/console") Then
            Dim stopped As New ManualResetEvent(False)
            AddHandler Console.CancelKeyPress, Sub(sender, e)
                                                   e.Cancel = True
                                                   stopped.Set()
                                               End Sub
            service.OnStart(args)
            Console.WriteLine("JalvotroUpdaterService in ascolto, Ctrl+C per terminare")
            stopped.WaitOne()
            service.OnStop()
        Else
            ServiceBase.Run(service)
        End If
    End Sub

    Protected Overrides Sub OnStart(ByVal args As String())
        server = New UpdateServer(AppDomain.CurrentDomain.BaseDirectory & "JalvotroUpdaterService.exe.config")
        server.Start()
    End Sub

    Protected Overrides Sub OnStop()
        server.Stop()
    End Sub

End Class

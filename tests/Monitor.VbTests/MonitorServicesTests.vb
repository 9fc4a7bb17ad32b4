Imports Monitor.Tests
Imports Wfo.Tests

''' <summary>
''' The monitor service (051, JalvotroMonitorEventService.exe) and the Dramelia service (038,
''' DrameliaService.exe), each started as the service manager starts it, with the settings file that the
''' console writes and a database on the SQL Server stand-in.
''' </summary>
Public Class MonitorServicesTests

    Private Shared Function Today() As String
        Return Date.Now.ToString("yyyyMMdd")
    End Function

    Private Shared Sub AnswerMonitorQueries(ByVal db As FakeSqlServer, ByVal updating As Boolean)
        db.Answer("FNFW_INUPGRADE", New Object() {"UPDATING:Boolean"}, New Object() {updating})
        db.Answer("OBJECT_ID('dbo.FW90_TPSERVICES'", New Object() {"C:Int32"}, New Object() {Nothing})
    End Sub

    Private Shared Function MonitorSettings(ByVal logs As String) As String
        Return Monitor.Setting("notice1", "1") & Monitor.Setting("timer1", "0:0") & Monitor.Setting("lastExecution1", "") &
               Monitor.Setting("notice2", "0") & Monitor.Setting("timer2", "0") & Monitor.Setting("lastExecution2", "01/01/2001") &
               Monitor.Setting("fileLogName", logs) & Monitor.Setting("fileLogMonthsPreserve", "0")
    End Function

    <Fact>
    Public Sub MonitorServiceRunsItsLoopOnEachDatabaseAndLogs()
        Dim logs As String = Monitor.TempFolder()
        Using db As New FakeSqlServer()
            AnswerMonitorQueries(db, False)
            Monitor.WriteServiceConfig(db, MonitorSettings(logs), "DITTA1")
            Using service As New ServiceDomain("JalvotroMonitorEventService.exe", "JalvotroMonitorEventService.JalvotroMonitorEventService", "JalvotroMonitorEventService.exe.config")
                service.Start()
                ' The service's own timer (one second) runs the real-time step.
                Dim log As String = ServiceDomain.WaitForText(logs & "LogMonitorEventi_" & Today() & ".txt", "Nessuna riga da elaborare sul database. ConnectionId= DITTA1")
                service.Stop()
                Assert.Contains("Servizio Avviato", log)
                Assert.Contains("Nessuna riga da elaborare sul database. ConnectionId= DITTA1", log)
            End Using
            Assert.NotEmpty(db.Executed("FNFW_INUPGRADE"))
        End Using
        Directory.Delete(logs, True)
    End Sub

    <Fact>
    Public Sub MonitorServiceSkipsTheEngineWhileTheDatabaseIsUpgrading()
        Dim logs As String = Monitor.TempFolder()
        Using db As New FakeSqlServer()
            AnswerMonitorQueries(db, True)
            Monitor.WriteServiceConfig(db, MonitorSettings(logs), "DITTA1")
            Using service As New ServiceDomain("JalvotroMonitorEventService.exe", "JalvotroMonitorEventService.JalvotroMonitorEventService", "JalvotroMonitorEventService.exe.config")
                service.Start()
                Dim errors As String = ServiceDomain.WaitForText(logs & "Error_LogMonitorEventi_" & Today() & ".txt", "Database in aggiornamento")
                service.Stop()
                Assert.Contains("Database in aggiornamento", errors)
            End Using
        End Using
        Directory.Delete(logs, True)
    End Sub

    <Fact>
    Public Sub DrameliaServiceChecksEachDatabaseThroughTheProviderComponent()
        Dim logs As String = Monitor.TempFolder()
        Using db As New FakeSqlServer()
            Monitor.WriteServiceConfig(db, Monitor.Setting("drameliaMode", "1") & Monitor.Setting("drameliaTimer", "0") &
                                           Monitor.Setting("drameliaLastExec", "") & Monitor.Setting("drameliaLog", logs), "DITTA1")
            Using service As New ServiceDomain("DrameliaService.exe", "DrameliaService.DrameliaService", "JalvotroMonitorEventService.exe.config")
                service.Start()
                ' The one-minute tick, run now.
                service.Call("TimeChecker", Nothing, Nothing)
                service.Stop()
            End Using
        End Using
        Dim log As String = File.ReadAllText(logs & "LogDramelia_" & Today() & ".txt")
        Assert.Contains("Avvio DrameliaService", log)
        Assert.Contains("Inizio verifica esistenza prodotti da acquistare", log)
        Assert.Contains("DITTA1: Servizio Dramelia di acquisto prodotti non attivo per nessuna azienda di lavoro", log)
        Assert.Contains("DITTA1: Servizio Dramelia di verifica prodotti acquistati non attivo per nessuna azienda di lavoro", log)
        Assert.DoesNotContain("errori", log)
        Directory.Delete(logs, True)
    End Sub
End Class

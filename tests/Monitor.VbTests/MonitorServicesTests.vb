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
            AnswerMonitorQueries(db, False)
            Monitor.WriteServiceConfig(db, MonitorSettings(logs), "DITTA1")
            Using service As New ServiceDomain("JalvotroMonitorEventService.exe", "JalvotroMonitorEventService.JalvotroMonitorEventService", "JalvotroMonitorEventService.exe.config")
                service.Start()
                ' The upgrade begins once the service runs.
                AnswerMonitorQueries(db, True)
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
            AnswerDrameliaTables(db)
            db.Answer("FROM LE01_AZIENDESERVIZI", New Object() {"LE01_DITTA_CG18:Int32"})
            Monitor.WriteServiceConfig(db, DrameliaSettings(logs), "DITTA1")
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

    Private Shared Sub AnswerDrameliaTables(ByVal db As FakeSqlServer)
        db.Answer("OBJECT_ID('LE01_AZIENDESERVIZI'", New Object() {"TABELLE:Int32"}, New Object() {1})
    End Sub

    Private Shared Function DrameliaSettings(ByVal logs As String) As String
        Return Monitor.Setting("drameliaMode", "1") & Monitor.Setting("drameliaTimer", "0") &
               Monitor.Setting("drameliaLastExec", "") & Monitor.Setting("drameliaLog", logs)
    End Function

    <Fact>
    Public Sub DrameliaServiceReadsTheRequestsOfTheEnrolledCompanies()
        Dim logs As String = Monitor.TempFolder()
        Using db As New FakeSqlServer()
            AnswerDrameliaTables(db)
            db.Answer("FROM LE01_AZIENDESERVIZI", New Object() {"LE01_DITTA_CG18:Int32"}, New Object() {5})
            db.Answer("FROM LE02_RICHIESTE", New Object() {"LE02_TICKET"}, New Object() {"T1"}, New Object() {"T2"})
            Monitor.WriteServiceConfig(db, DrameliaSettings(logs), "DITTA1")
            Using service As New ServiceDomain("DrameliaService.exe", "DrameliaService.DrameliaService", "JalvotroMonitorEventService.exe.config")
                service.Start()
                service.Call("TimeChecker", Nothing, Nothing)
                service.Stop()
            End Using
            Assert.Equal({"ACQCERVED", "DWLCERVED"}, db.Executed("FROM LE01_AZIENDESERVIZI").Select(Function(s) CStr(s("p0"))).ToArray())
            ' The requests of company 5 to buy (state 3), then the bought ones (state 2).
            Dim richieste As FakeSqlServer.Statement() = db.Executed("FROM LE02_RICHIESTE")
            Assert.Equal({5, 5}, richieste.Select(Function(s) CInt(s("p0"))).ToArray())
            Assert.Equal({3, 2}, richieste.Select(Function(s) CInt(s("p1"))).ToArray())
        End Using
        Dim log As String = File.ReadAllText(logs & "LogDramelia_" & Today() & ".txt")
        Assert.Contains("DITTA1: Si è verificato un errore in VerificaAcquistoProdottiPerStato: Fornitore non raggiungibile: 2 richieste della ditta 5 non inviate (T1, T2)", log)
        ' The two bought requests are listed; the provider gives no state, so none is downloaded.
        Assert.DoesNotContain("non attivo", log)
        Assert.DoesNotContain("Non ci sono prodotti da scaricare", log)
        Assert.DoesNotContain("Download del prodotto", log)
        Directory.Delete(logs, True)
    End Sub

    <Fact>
    Public Sub MonitorServiceCountsTheEventsAndJobsItProcesses()
        Dim logs As String = Monitor.TempFolder()
        Using db As New FakeSqlServer()
            AnswerMonitorQueries(db, False)
            db.Answer("UPDATE w SET FW8I_FLGELABORATA", New Object() {"FW8I_ID:Int32"}, New Object() {11}, New Object() {12}, New Object() {13})
            db.Answer("UPDATE IE49_TODO", New Object() {"IE49_ID:Int32"}, New Object() {7}, New Object() {8})
            Monitor.WriteServiceConfig(db, MonitorSettings(logs), "DITTA1")
            Using service As New ServiceDomain("JalvotroMonitorEventService.exe", "JalvotroMonitorEventService.JalvotroMonitorEventService", "JalvotroMonitorEventService.exe.config")
                service.Start()
                Dim log As String = ServiceDomain.WaitForText(logs & "LogMonitorEventi_" & Today() & ".txt", "Notifica Singola Elaborate")
                service.Stop()
                Assert.Contains("* Importazione/Esportazione elaborate 3 Righe sul database. ConnectionId= DITTA1", log)
                Assert.Contains("* Notifica Singola Elaborate 2 Righe sul database. ConnectonId=DITTA1", log)
                Assert.DoesNotContain("Nessuna riga da elaborare", log)
            End Using
            Assert.StartsWith("Elaborazione non eseguita", CStr(db.Executed("UPDATE IE49_TODO")(0)("p0")))
        End Using
        Directory.Delete(logs, True)
    End Sub

    <Fact>
    Public Sub MonitorServiceDoesNotStartWhileTheErpIsBeingUpdated()
        Dim logs As String = Monitor.TempFolder()
        Using db As New FakeSqlServer()
            AnswerMonitorQueries(db, True)
            Monitor.WriteServiceConfig(db, MonitorSettings(logs), "DITTA1")
            Using service As New ServiceDomain("JalvotroMonitorEventService.exe", "JalvotroMonitorEventService.JalvotroMonitorEventService", "JalvotroMonitorEventService.exe.config")
                service.Start()
                Threading.Thread.Sleep(2000)
                service.Stop()
            End Using
            ' Asked once, at the start: no tick ran.
            Assert.Single(db.Executed("FNFW_INUPGRADE"))
        End Using
        Dim errors As String = File.ReadAllText(logs & "Error_LogMonitorEventi_" & Today() & ".txt")
        Assert.Contains("Attenzione: servizio non avviato, aggiornamento in corso", errors)
        Directory.Delete(logs, True)
    End Sub
End Class

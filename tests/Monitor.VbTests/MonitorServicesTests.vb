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

    <Fact>
    Public Sub MonitorServiceStopsWhenARunFindsNoDatabase()
        Dim logs As String = Monitor.TempFolder()
        Using db As New FakeSqlServer()
            Monitor.WriteServiceConfig(db, MonitorSettings(logs))
            Using service As New ServiceDomain("JalvotroMonitorEventService.exe", "JalvotroMonitorEventService.JalvotroMonitorEventService", "JalvotroMonitorEventService.exe.config")
                service.Start()
                ' The run asks for the stop, which waits for that run to end.
                Dim log As String = ServiceDomain.WaitForText(logs & "LogMonitorEventi_" & Today() & ".txt", "Servizio interrotto")
                Assert.Contains("Servizio interrotto", log)
            End Using
        End Using
        Directory.Delete(logs, True)
    End Sub

    <Fact>
    Public Sub DrameliaServiceStopsWhenARunFindsNoDatabase()
        Dim logs As String = Monitor.TempFolder()
        Using db As New FakeSqlServer()
            Monitor.WriteServiceConfig(db, DrameliaSettings(logs))
            Using service As New ServiceDomain("DrameliaService.exe", "DrameliaService.DrameliaService", "JalvotroMonitorEventService.exe.config")
                service.Start()
                ' The one-minute tick, run now: it asks for the stop, which waits for that tick to end.
                Threading.Tasks.Task.Run(Sub() service.Call("TimeChecker", Nothing, Nothing))
                Dim log As String = ServiceDomain.WaitForText(logs & "LogDramelia_" & Today() & ".txt", "Servizio Dramelia interrotto")
                Assert.Contains("Errore nelle connessioni string recuperate", log)
                Assert.Contains("Servizio Dramelia interrotto", log)
            End Using
        End Using
        Directory.Delete(logs, True)
    End Sub

    Private Shared Sub AnswerDrameliaTables(ByVal db As FakeSqlServer)
        db.Answer("OBJECT_ID('LE01_AZIENDESERVIZI'", New Object() {"TABELLE:Int32"}, New Object() {1})
    End Sub

    Private Shared Function DrameliaSettings(ByVal logs As String) As String
        Return Monitor.Setting("drameliaMode", "1") & Monitor.Setting("drameliaTimer", "0") &
               Monitor.Setting("drameliaLastExec", "") & Monitor.Setting("drameliaLog", logs)
    End Function

    Private Shared Sub AnswerRequests(ByVal db As FakeSqlServer, ByVal company As Integer, ByVal state As Integer, ParamArray tickets As String())
        Dim rows As New List(Of Object()) From {New Object() {"LE02_TICKET"}}
        rows.AddRange(tickets.Select(Function(t) New Object() {t}))
        db.Answer("FROM LE02_RICHIESTE", Function(s) CInt(s("p0")) = company AndAlso CInt(s("p1")) = state, rows.ToArray())
    End Sub

    <Fact>
    Public Sub DrameliaServiceBuysAndDownloadsTheRequestsOfTheEnrolledCompanies()
        Dim logs As String = Monitor.TempFolder()
        Dim previous As String = Environment.CurrentDirectory
        ' The provider's reports are written into the stand-in's FilePath: the working folder.
        Environment.CurrentDirectory = logs
        Try
            Using db As New FakeSqlServer()
                AnswerDrameliaTables(db)
                db.Answer("FROM LE01_AZIENDESERVIZI", New Object() {"LE01_DITTA_CG18:Int32"}, New Object() {1}, New Object() {2})
                ' Waiting to be bought (state 3): T1 of company 1, T2 of company 2. Bought (state 2): the same, and
                ' T9 of company 1, which was never sent.
                AnswerRequests(db, 1, 3, "T1")
                AnswerRequests(db, 2, 3, "T2")
                AnswerRequests(db, 1, 2, "T1", "T9")
                AnswerRequests(db, 2, 2, "T2")
                db.Answer("OUTPUT INSERTED.LE02_IDGRUPPO", Function(s) CStr(s("p2")) = "T1", New Object() {"LE02_IDGRUPPO:Int32"}, New Object() {11})
                db.Answer("OUTPUT INSERTED.LE02_IDGRUPPO", Function(s) CStr(s("p2")) = "T2", New Object() {"LE02_IDGRUPPO:Int32"}, New Object() {12})
                Monitor.WriteServiceConfig(db, DrameliaSettings(logs), "DITTA1")
                Using service As New ServiceDomain("DrameliaService.exe", "DrameliaService.DrameliaService", "JalvotroMonitorEventService.exe.config")
                    service.Start()
                    ' The one-minute tick, run now: the purchase pass, then the download pass.
                    service.Call("TimeChecker", Nothing, Nothing)
                    service.Stop()
                End Using
                Assert.Equal({"2 T1 1", "2 T2 2"}, db.Executed("UPDATE LE02_RICHIESTE SET LE02_STATO = @p0 WHERE").Select(Function(s) s("p0") & " " & s("p1") & " " & s("p2")).ToArray())
                Assert.Equal({"T1 T1.pdf", "T2 T2.pdf"}, db.Executed("OUTPUT INSERTED.LE02_IDGRUPPO").Select(Function(s) s("p2") & " " & s("p1")).ToArray())
                Assert.Equal({"11 Ditta 1", "11 Ticket T1", "12 Ditta 2", "12 Ticket T2"}, db.Executed("INSERT INTO LE03_INDICATORI").Select(Function(s) s("p0") & " " & s("p1") & " " & s("p2")).ToArray())
            End Using
            Assert.StartsWith("%PDF", File.ReadAllText(logs & "T2.pdf"))
            Assert.False(File.Exists(logs & "T9.pdf"))
        Finally
            Environment.CurrentDirectory = previous
        End Try
        Dim log As String = File.ReadAllText(logs & "LogDramelia_" & Today() & ".txt")
        Assert.Contains("DITTA1: Numero indicatori associati al prodotto = 2", log)
        Assert.DoesNotContain("T9", log)
        Assert.DoesNotContain("errore", log)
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

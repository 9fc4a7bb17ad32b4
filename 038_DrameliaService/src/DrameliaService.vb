' Runs as a Windows service that checks every minute, according to a scheduling mode read from an
' XML config file, whether to run two passes over every configured database. The first pass asks a
' late-bound COM component to process purchase requests in a given state for each active company.
' The second pass lists downloadable products, downloads the ready ones in two steps and registers
' the indicators parsed from the resulting XML. The inElaborazione flag and the pause event
' coordinate the timer callback with OnStop. Settings must load before any logging, because the
' daily log path comes from them.
Imports System.ComponentModel
Imports System.IO
Imports JalvotroMonitorEvent

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class DrameliaService
Inherits System.ServiceProcess.ServiceBase

    Private stopping As Boolean
    Private stoppedEvent As System.Threading.ManualResetEvent
    ''' <summary>
    ''' Reassigned for every connection string by both verification passes, which TimeChecker calls
    ''' one after the other.
    ''' </summary>
    Private connectionADO As ADODB.Connection


    ''' <summary>
    ''' Taken from the first Dramelia appSettings value. It stays tsDisabled (0) when the config
    ''' lacks exactly four entries, and then TimeChecker matches no Case and does nothing.
    ''' </summary>
    Private cvdAcqMode As tsTipoTemporizzazione
    ''' <summary>
    ''' Minutes passed to AddMinutes. At zero, SyncLastExec leaves cvdAcqLastExec at its default.
    ''' </summary>
    Private cvdAcqIntervalTime As Double = 0
    Private cvdAcqDateHourTime As TimeSpan
    ''' <summary>
    ''' In interval mode this is the next due time. In date-hour mode it is the last run, which is
    ''' also persisted to the config file.
    ''' </summary>
    Private cvdAcqLastExec As Date
    ''' <summary>
    ''' Folder prefix joined directly to the log file name, so it needs a trailing separator.
    ''' </summary>
    Private cvdLog As String

    Private basePath As String = System.AppDomain.CurrentDomain.BaseDirectory
    Private configFile As String = basePath & "JalvotroMonitorEventService.exe.config"
    ''' <summary>
    ''' Decrypts the password segment of each connection string in loadDatabaseSettings.
    ''' </summary>
    Private crypt As ShaCrypt = New ShaCrypt("CRYPT_KEY_PLACEHOLDER")

    ''' <summary>
    ''' Plain connection strings, rebuilt before every run by loadDatabaseSettings.
    ''' </summary>
    Private connectionStrings As New ArrayList

    Private lastExecTimeHourMin() As String

    ''' <summary>
    ''' True while TimeChecker is working. Later ticks skip while it is set, and OnStop waits on it.
    ''' </summary>
    Private inElaborazione As Boolean = False

    Private timer As New System.Timers.Timer

    ''' <summary>
    ''' Starts unsignalled. TimeChecker resets it at the start of a run and sets it in Finally, so
    ''' OnStop's WaitOne returns once the current run ends.
    ''' </summary>
    Private pause As New Threading.ManualResetEvent(False)

    Private myFileStream As FileStream
    ''' <summary>
    ''' Serialises log writes, since timer callbacks can run on different thread-pool threads.
    ''' </summary>
    Private ReadOnly logLock As New Object

    Public Sub New()
        MyBase.New()

        ' Lo strumento di progettazione Windows Form richiede questa chiamata.
        InitializeComponent()

    End Sub

#Region " Metodi di avvio e di arresto servizio. "

    Protected Overrides Sub OnStart(ByVal args() As String)


        ' Goes to the event log because writeLogDramelia needs cvdLog, and cvdLog is empty until the
        ' settings are loaded.
        EventLog.WriteEntry(configFile)
        ' cvdLog is still empty here, so this line and the one after it record the log folder
        ' before and after loading.
        EventLog.WriteEntry("Pre load " & cvdLog)
        LoadServiceParameters()
        EventLog.WriteEntry("Post load " & cvdLog)
        ' Must follow LoadServiceParameters, because it needs the interval that was just read.
        SyncLastExec()
        writeLogDramelia("Avvio DrameliaService")
        ' Replaces the timer created at field initialisation. The handler is attached right after
        ' enabling, and the first Elapsed only comes 60 seconds later.
        timer = New System.Timers.Timer

        'imposto ogni minuto
        timer.Interval = 60000

        timer.Enabled = True
        AddHandler timer.Elapsed, AddressOf Me.TimeChecker

    End Sub

    Protected Overrides Sub OnStop()

        ' Stops new ticks only. A run already in progress keeps going.
        timer.Enabled = False

        If inElaborazione Then
            writeLogDramelia("In attesa che il servizio termini il lavoro")
            ' Blocks until TimeChecker's Finally sets pause.
            pause.WaitOne()
        End If

        writeLogDramelia("Servizio Dramelia interrotto")

    End Sub

    Private Sub TimeChecker(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)

        ' A tick that arrives while the previous run is still working is dropped, not queued.
        If inElaborazione Then
            Return
        End If

        Dim now As Date = Date.Now

        Try
            pause.Reset()
            inElaborazione = True

            Select Case cvdAcqMode
                Case tsTipoTemporizzazione.tsInterval
                    ' Compares date, hour and minute and ignores seconds. With a due time of
                    ' 10:30, a tick at 10:30 or later runs and a tick at 10:29 does not.
                    If now.Date > cvdAcqLastExec.Date OrElse _
                        (now.Date = cvdAcqLastExec.Date And (now.Hour > cvdAcqLastExec.Hour OrElse (now.Hour = cvdAcqLastExec.Hour And now.Minute >= cvdAcqLastExec.Minute))) Then
                        ' The next due time is set before the work, so the interval counts from
                        ' the start of a run. For example, now 10:30 plus an interval of 15 gives
                        ' 10:45. This value is not persisted.
                        cvdAcqLastExec = now.AddMinutes(cvdAcqIntervalTime)
                        loadDatabaseSettings()
                        VerificaAcquistoProdottiPerStato(3)
                        VerificaProdottiDisponibili(2)
                    Else
                        writeLogDramelia(vbTab & "..verifica, prossima esecuzione " & cvdAcqLastExec.Hour & ":" & cvdAcqLastExec.Minute)
                    End If
                Case tsTipoTemporizzazione.tsDateHour
                    'se cvdAcqLastExec risulta inferiore ad oggi allora è già passata la data esecuzione, 
                    If now.Date > cvdAcqLastExec.Date AndAlso now.TimeOfDay >= cvdAcqDateHourTime Then
                        loadDatabaseSettings()
                        VerificaAcquistoProdottiPerStato(3)
                        VerificaProdottiDisponibili(2)
                        cvdAcqLastExec = now
                        ' Persisting the run time keeps a restart from repeating the same day's
                        ' run.
                        SetConfig.UpdateLastExec("drameliaLastExec", cvdAcqLastExec, configFile)
                    Else
                        ' Shows the day after the last run together with the configured time.
                        writeLogDramelia(vbTab & "..verifica, prossima esecuzione: " & cvdAcqLastExec.AddDays(1).Date & "-" & cvdAcqDateHourTime.ToString)
                    End If
            End Select
        Catch exc As Exception
            ' Catches failures from loading settings or from either pass. Finally still clears the
            ' flag and releases OnStop.
            writeLogDramelia("Attenzione si sono verificati degli errori  :" & vbLf & exc.Message)
        Finally
            inElaborazione = False
            pause.Set()
        End Try

    End Sub

    Private Sub SyncLastExec()
        ' In interval mode, the first run happens one interval after start rather than
        ' immediately.
        If cvdAcqIntervalTime <> 0 Then
            'inizializzo referenza data ultima esecuzione per AcqIntervalTime
            cvdAcqLastExec = Date.Now.AddMinutes(cvdAcqIntervalTime)
        End If
    End Sub

#End Region

#Region " Metodi AcquistoProdotti e DownloadProdotti. "


    ''' <summary>
    ''' For each database it opens a client-cursor ADO connection, hands it to the COM object and
    ''' checks the database tables. It then calls VerificaRichiesteAcquistoPerStato for each company
    ''' active for ACQCERVED. Opening the connection and creating the object happen before Try, so a
    ''' failure there ends the whole pass and reaches TimeChecker's handler.
    ''' </summary>
    Public Sub VerificaAcquistoProdottiPerStato(ByVal Stato As Integer)

        writeLogDramelia("Inizio verifica esistenza prodotti da acquistare")

        For Each conStr As String In connectionStrings
            connectionADO = New ADODB.ConnectionClass
            connectionADO.ConnectionString = conStr
            connectionADO.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            connectionADO.Open()
            ' Late-bound through a ProgID, so every member used on l is resolved at run time.
            Dim l As Object = CreateObject("LEBO_ACQCERVED.CLSLE_ACQCERVED")
            l.gcon_connect = New ADODB.ConnectionClass
            l.gcon_connect = connectionADO
            ' Takes the text after '=' in the fifth ';' segment. For example, "Provider=X;Data
            ' Source=S;User ID=u;Pwd=p;Initial Catalog=Shop" gives "Shop".
            Dim dbName As String = conStr.Split(";")(4).Split("=")(1)
            Try
                If l.VerificaTabelleDatabase Then
                    Dim listaAziende As Integer() = l.EstraiAziendeAttiveServizio("ACQCERVED")

                    ' An empty list, or one whose first element is 0 or less, means no active
                    ' company.
                    If listaAziende.Length > 0 AndAlso listaAziende(0) > 0 Then
                        For Each AziendaAcq As Integer In listaAziende
                            l.DittaCorrente = AziendaAcq
                            l.VerificaRichiesteAcquistoPerStato(Stato)
                        Next
                    Else
                        writeLogDramelia(dbName & ": Servizio Dramelia di acquisto prodotti non attivo per nessuna azienda di lavoro")
                    End If
                Else
                    writeLogDramelia(dbName & ": Versione database non compatibile con i servizi Dramelia")
                End If
            Catch exc As Exception
                writeLogDramelia(dbName & ": Si è verificato un errore in VerificaAcquistoProdottiPerStato: " & exc.Message)
            Finally
                ' Closes the connection only if it is open, then drops both references before the
                ' next connection string.
                If connectionADO.State <> ADODB.ObjectStateEnum.adStateClosed Then connectionADO.Close()
                connectionADO = Nothing
                l = Nothing
            End Try
        Next

        writeLogDramelia("Fine verifica prodotti da acquistare")

    End Sub


    ''' <summary>
    ''' For each database and each company active for DWLCERVED, ListaProdottiScaricabili fills
    ''' ListaRapporti. Each ticket's state is then evaluated, and only ready tickets are downloaded
    ''' and registered. If the table check fails, nothing is logged for that database.
    ''' </summary>
    Public Sub VerificaProdottiDisponibili(ByVal Stato As Integer)

        For Each conStr As String In connectionStrings
            connectionADO = New ADODB.ConnectionClass
            connectionADO.ConnectionString = conStr
            connectionADO.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            connectionADO.Open()
            Dim l As Object = CreateObject("LEBO_ACQCERVED.CLSLE_ACQCERVED")
            l.gcon_connect = New ADODB.ConnectionClass
            l.gcon_connect = connectionADO
            Dim dbName As String = conStr.Split(";")(4).Split("=")(1)
            Try
                If l.VerificaTabelleDatabase Then
                    Dim listaAziende As Integer() = l.EstraiAziendeAttiveServizio("DWLCERVED")
                    If listaAziende.Length > 0 AndAlso listaAziende(0) > 0 Then
                        For Each AziendaDwl As Integer In listaAziende

                            l.DittaCorrente = AziendaDwl
                            ' A failed listing for one company is logged, and the loop still reads
                            ' whatever ListaRapporti holds.
                            Try
                                l.ListaProdottiScaricabili(Stato)
                            Catch exc As Exception
                                writeLogDramelia(dbName & ": Si è verificato un errore nella chiamata a ListaProdottiScaricabili " & exc.Message)
                            End Try

                            Dim ticketNumber As String
                            Dim finishCondition As Boolean
                            Dim toBeProcessed As Boolean
                            Dim filename As String
                            Dim IDGruppo As Integer

                            If l.ListaRapporti.RowCount > 0 Then
                                For i As Integer = 0 To l.ListaRapporti.RowCount - 1

                                    ticketNumber = l.ListaRapporti.GetValue(i)

                                    finishCondition = False
                                    ' Only Pronto sets finishCondition to True. Errore, Rifiutato,
                                    ' Annullato and any unmatched state leave the ticket skipped.
                                    Select Case l.ValutaStatoRichiesta(ticketNumber)
                                        Case enumStati.Errore
                                            finishCondition = False
                                        Case enumStati.Rifiutato, enumStati.Annullato
                                            finishCondition = False
                                        Case enumStati.Pronto
                                            finishCondition = True
                                    End Select

                                    If finishCondition Then

                                        writeLogDramelia(dbName & ": Download del prodotto con ticket number " & ticketNumber)
                                        IDGruppo = 0
                                        ' Step 0 of the download. When it succeeds, the .pdf path
                                        ' is recorded through AggiornaStatoRichiesta, and the
                                        ' group id it returns gates the second step.
                                        toBeProcessed = l.DownloadProdotto(ticketNumber, 0)
                                        If toBeProcessed Then
                                            filename = l.FilePath & ticketNumber & ".pdf"
                                            IDGruppo = l.AggiornaStatoRichiesta(ticketNumber, filename)
                                        End If

                                        If IDGruppo > 0 Then
                                            writeLogDramelia(dbName & ": Inizio download del prodotto avente ticket number " & ticketNumber)
                                            ' Step 1 yields the .xml file. Dir confirms it exists,
                                            ' ParseXml fills ListaDati, and the indicators are
                                            ' registered against IDGruppo.
                                            toBeProcessed = l.DownloadProdotto(ticketNumber, 1)
                                            writeLogDramelia(dbName & ": Fine download del prodotto avente ticket number " & ticketNumber)
                                            If toBeProcessed Then
                                                filename = CType(l.FilePath & ticketNumber & ".xml", String)

                                                If Dir(filename) <> "" Then
                                                    writeLogDramelia(dbName & ": Estrazione degli indicatori associati al prodotto con ticket number " & ticketNumber)
                                                    l.ParseXml(filename)
                                                    writeLogDramelia(dbName & ": Numero indicatori associati al prodotto = " & l.ListaDati.RowCount)
                                                    If l.ListaDati.RowCount > 0 Then
                                                        Try
                                                            If l.RegistraIndicatori(IDGruppo) = True Then
                                                            Else
                                                                ' A False result is written to the Windows event
                                                                ' log, not to the daily log file.
                                                                EventLog.WriteEntry(dbName & ": Aggiornamento non andato a buon fine")
                                                            End If
                                                        Catch exc As Exception
                                                            writeLogDramelia(dbName & ": Si è verificato un errore in RegistraDatiAcquisiti: " & exc.Message)
                                                        End Try
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                Next
                            Else
                                writeLogDramelia(dbName & ": Non ci sono prodotti da scaricare")
                            End If
                        Next
                    Else
                        writeLogDramelia(dbName & ": Servizio Dramelia di verifica prodotti acquistati non attivo per nessuna azienda di lavoro")
                    End If
                End If
            Catch exc As Exception
                ' Per-database errors are logged here, and Finally closes the connection so the
                ' next database still runs.
                writeLogDramelia(dbName & ": Si è verificato un errore in VerificaProdottiDisponibili: " & exc.Message)
            Finally
                If connectionADO.State <> ADODB.ObjectStateEnum.adStateClosed Then connectionADO.Close()
                connectionADO = Nothing
                l = Nothing
            End Try
        Next

    End Sub

#End Region

#Region "Metodi fARCHIVIO RAPPORTI/ANAGRAFICA E LOG."

    Private Sub LoadServiceParameters()

        If Not File.Exists(configFile) Then
            ' Writes a default config file when none exists, so the settings load has something to
            ' read.
            SetConfig.CreateAppConfig(configFile)
        End If

        Try
            loadDrameliaSettings()
        Catch
            writeLogDramelia("Riscontrati errori nel file di configurazione " & configFile)
        End Try

    End Sub

    Private Sub loadDrameliaSettings()

        ' Expects exactly four Dramelia entries in this order: mode, interval, date-hour time and
        ' log folder. Any other count leaves every setting unchanged.
        Dim nodeNumber As Integer = SetConfig.ChildNumber("appSettings", configFile)
        Dim node As System.Collections.ArrayList = SetConfig.GetAllElementsByService("appSettings", "Dramelia", configFile)

        If node.Count = 0 Then
        End If

        If node.Count = 4 Then

            Dim acqMode As tsTipoTemporizzazione = CType(node.Item(0), tsTipoTemporizzazione)
            cvdAcqMode = acqMode

            Select Case acqMode
                Case tsTipoTemporizzazione.tsDisabled
                Case tsTipoTemporizzazione.tsInterval
                    cvdAcqIntervalTime = node.Item(1)
                Case tsTipoTemporizzazione.tsDateHour
                    ' Splits "HH:mm". For example, "07:30" becomes a TimeSpan of 07:30:00.
                    lastExecTimeHourMin = CType(node.Item(2), String).Split(":")

                    cvdAcqDateHourTime = New TimeSpan(CInt(lastExecTimeHourMin(0)), CInt(lastExecTimeHourMin(1)), 0)
                    ' Date.Parse of a time-only text gives that time on the current date. With
                    ' today's date, TimeChecker's now.Date > cvdAcqLastExec.Date test stays false
                    ' until the following day.
                    cvdAcqLastExec = Date.Parse(node.Item(2))
            End Select

            cvdLog = CType(node.Item(3), String)

        End If

    End Sub

    ''' <summary>
    ''' Called before every run, so connection strings edited in the config file take effect without
    ''' a restart.
    ''' </summary>
    Private Sub loadDatabaseSettings()

        'leggo le stringhe di connessione
        Dim nodeNumber As Integer = SetConfig.ChildNumber("connectionStrings", configFile)

        If nodeNumber <= 0 Then
            writeLogDramelia("Errore nelle connessioni string recuperate")
            If CanStop Then
                ' Stop runs OnStop, which waits on pause, and pause is only set after this run's
                ' Finally. Calling Stop on this thread would therefore block forever. The method
                ' carries on after starting the thread.
                Dim stopThread As New Threading.Thread(AddressOf Me.Stop)
                stopThread.Start()
            End If
        End If

        Dim strArrayListConStrings As New ArrayList

        ' Cleared first, so entries removed from the config file disappear.
        connectionStrings.Clear()
        strArrayListConStrings = SetConfig.getAllConStrings(configFile)

        If strArrayListConStrings.Count > 0 Then

            Dim pwdActual, pwdCrypt, CSactual As String

            For Each str As String In strArrayListConStrings

                ' Drops the first four characters of the fourth segment, for example "Pwd=abc"
                ' becomes "abc", and treats the rest as ciphertext.
                pwdActual = str.Split(";")(3).Substring(4)
                pwdCrypt = crypt.DecryptData(pwdActual)
                ' Replace swaps every occurrence of the ciphertext anywhere in the string, not
                ' only in the password segment.
                CSactual = str.Replace(pwdActual, pwdCrypt)
                connectionStrings.Add(CSactual)

            Next

        End If

    End Sub

    Private Sub writeLogDramelia(ByVal strMessage As String)
        ' One file per day, named LogDramelia_yyyyMMdd.txt.
        Dim strLogFile As String = cvdLog & "LogDramelia_" & Date.Now.Date.ToString("yyyyMMdd") & ".txt"
        writeTxtFile(strMessage, strLogFile)
    End Sub

    Private Sub writeTxtFile(ByVal strMessage As String, ByVal strLogFile As String)
        Dim objStreamWriter As StreamWriter
        SyncLock logLock
            ' Append creates the file when it is missing. FileShare.None makes another open handle
            ' raise an IOException, which propagates to the caller.
            Me.myFileStream = New FileStream(strLogFile, FileMode.Append, FileAccess.Write, FileShare.None)
            objStreamWriter = New StreamWriter(Me.myFileStream)
            objStreamWriter.WriteLine(Date.Now.ToString + " - " + strMessage)
            objStreamWriter.Close()
            Me.myFileStream.Close()
        End SyncLock
    End Sub


#End Region

#Region " Codice generato da Progettazione componenti "

    ' Richiesto da Progettazione componenti
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ' Il punto di ingresso principale del processo
    <MTAThread()> _
    <System.Diagnostics.DebuggerNonUserCode()> _
    Shared Sub Main()
        Dim ServicesToRun() As System.ServiceProcess.ServiceBase

        ' All'interno di uno stesso processo è possibile eseguire più servizi Service.
        ' Per aggiungere un servizio al processo, modificare la riga che
        ' crea l'array ServicesToRun in modo da includere anche l'oggetto
        ' servizio aggiuntivo.  
        ServicesToRun = New System.ServiceProcess.ServiceBase() {New DrameliaService}
        ' Console mode ("/console"), where no service manager starts the service: it runs until Ctrl+C.
        If Environment.GetCommandLineArgs().Contains("/console") Then
            ' Console mode reuses the same instance that would have been passed to Run.
            Dim service As DrameliaService = CType(ServicesToRun(0), DrameliaService)
            Dim stopped As New System.Threading.ManualResetEvent(False)
            AddHandler Console.CancelKeyPress, Sub(sender, e)
                                                   ' Cancelling the event keeps Ctrl+C from ending the
                                                   ' process, so OnStop can run and wait for any work
                                                   ' in progress.
                                                   e.Cancel = True
                                                   stopped.Set()
                                               End Sub
            service.OnStart(New String() {})
            stopped.WaitOne()
            service.OnStop()
            Return
        End If
        ' Hands control to the service manager, which calls OnStart and OnStop.
        System.ServiceProcess.ServiceBase.Run(ServicesToRun)
    End Sub

    'Richiesto da Progettazione componenti
    'È possibile la modifica con Progettazione componenti.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ServiceName = "DrameliaService"
    End Sub

#End Region

    ''' <summary>
    ''' Numeric values match the mode number stored as the first Dramelia entry in the config file.
    ''' </summary>
    Private Enum tsTipoTemporizzazione
        tsDisabled = 0
        tsInterval = 1
        tsDateHour = 2
    End Enum
End Class

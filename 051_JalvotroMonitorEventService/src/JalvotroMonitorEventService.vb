' A Windows service that runs two scheduled passes, a single (realtime) one and a summary one,
' against every database listed in the config connection strings. A one-second timer checks the
' schedules. Each pass can be disabled, repeat on an interval, or run once a day at a fixed time,
' and the last daily run is written back to the config file. When a pass is due, the connection
' strings are reloaded and decrypted. Each database then goes through late-bound COM elaborators
' over ADODB, a workflow back worker, and a message integration that posts pending messages to a
' web service. A busy flag and a ManualResetEvent stop ticks from overlapping and let OnStop wait
' for a running pass.
Imports System.ServiceProcess
Imports System.Configuration
Imports System.Runtime.InteropServices
Imports SolraDex.Interceptor.BaseLibrary
Imports System.Collections.Specialized
Imports JalvotroMonitorEvent
Imports System.Globalization
Imports Microsoft.Win32
Imports ADODB
Imports System.Runtime.CompilerServices
Imports System.Threading
Imports System.IO


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class JalvotroMonitorEventService
    Inherits System.ServiceProcess.ServiceBase
    Implements IJalvotroLog
    ''' <summary>
    ''' Used only to format the timestamps of log lines with the "G" pattern, so they read the same
    ''' whatever the culture of the service account.
    ''' </summary>
    Public Shared MCulture As CultureInfo = New CultureInfo("it-IT")
    ''' <summary>
    ''' Read as integers from notice1 and notice2. A value that cannot be parsed becomes
    ''' tsDisabilitata. An integer outside 0-2 matches no Case in TimerFired, so that pass never
    ''' runs.
    ''' </summary>
    Private Enum tsTipoTemporizzazione
        tsDisabilitata = 0
        tsIntervallo = 1
        tsOneTime = 2

    End Enum

    ''' <summary>
    ''' Settings of the single pass. In interval mode timer1 gives minutes and optional seconds. In
    ''' once-a-day mode it gives the hour and minute held in timeReal.
    ''' </summary>
    Dim indTipoRealtime As tsTipoTemporizzazione
    Dim intervalloRealtime As Double = 0
    Dim intervalloSecRealtime As Double = 0
    ''' <summary>
    ''' Despite its name, in interval mode this holds the moment the next run becomes due, not the
    ''' last run.
    ''' </summary>
    Dim lastExecRealAllTime As DateTime
    Dim lastExecRealOneTime As DateTime
    Dim timeReal As TimeSpan

    ''' <summary>
    ''' Settings of the summary pass. In interval mode timer2 holds whole minutes only, and there is
    ''' no seconds part.
    ''' </summary>
    Dim indTipoRiepilogo As tsTipoTemporizzazione
    Dim intervalloRiepilogativo As Double = 0
    Dim lastExecRiepilogAllTime As DateTime
    Dim lastExecRiepilogOneTime As DateTime
    Dim timeRiep As TimeSpan

    ''' <summary>
    ''' OnStart assigns a new Timer to this field, so this first instance is never enabled.
    ''' </summary>
    Private timer As Timers.Timer = New Timers.Timer
    ''' <summary>
    ''' True while a tick is processing. Later ticks return at once, and OnStop waits on pause only
    ''' while this is set.
    ''' </summary>
    Dim inElaborazione As Boolean = False
    Dim basepath As String = AppDomain.CurrentDomain.BaseDirectory

    ' file config della dll
    Private configfile As String = basepath & "JalvotroMonitorEventService.exe.config"

    ''' <summary>
    ''' Decrypts the password segment of each connection string in loadDbSettings.
    ''' </summary>
    Private crypt As New ShaCrypt("CRYPT_KEY_PLACEHOLDER")
    Private pathFileLog As String
    ''' <summary>
    ''' Age limit, in months, for deleting .txt and .log files. Zero, or a value that cannot be
    ''' read, turns the cleanup off.
    ''' </summary>
    Private fileLogMonthsPreserve As Integer = 0

    ' array di connectionstring
    Private lastExTimeHourMin As String()
    ''' <summary>
    ''' Decrypted connection strings, cleared and rebuilt on each loadDbSettings call. checkWorkflow
    ''' holds the ids of databases that have the workflow column. It is filled only on the first
    ''' load.
    ''' </summary>
    Private connectionStrings As New ArrayList
    Private checkWorkflow As Hashtable

    ''' <summary>
    ''' Reset when a tick starts and set in its Finally. OnStop blocks on it until the running pass
    ''' ends.
    ''' </summary>
    Private pause As New ManualResetEvent(False)
    Private cleanupTask As Task = Nothing
    Private nextElab As DateTime
    Private nextElabRiep As DateTime


#Region " Codice generato da Progettazione componenti"

    'Richiesto da Progettazione componenti 
    Private components As System.ComponentModel.IContainer

    Public Sub New()
        MyBase.New()

        ' Chiamata richiesta da Progettazione componenti.
        InitializeComponent()

        ' Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent

    End Sub

    'Il metodo Dispose richiesto da Progettazione componenti
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ' Il punto di ingresso principale del processo
    <MTAThread()> _
    <System.Diagnostics.DebuggerNonUserCode()> _
    Shared Sub Main()
        ' With "/console" the service runs in the foreground with no service manager. Otherwise
        ' ServiceBase.Run hands it to the service control manager.
        Dim ServicesToRun() As System.ServiceProcess.ServiceBase

        ' All'interno di un unico processo è possibile eseguire più istanze di servizio di Windows NT. 
        ' Per aggiungere un servizio al processo, modificare la righa che segue in modo da avere all'interno del 
        ' vettore di ServicesToRun due istanze di servizio differenti, ad esempio 
        ' New JalvotroMonitorEventService(), new MySecondUserService} 
        ' Il codice riportato di seguito fa sì che tutti i servizi associati a questo processo
        ' vengano avviati quando Services.Exe carica il processo.
        ServicesToRun = New System.ServiceProcess.ServiceBase() {New JalvotroMonitorEventService}

        ' Console mode ("/console"), where no service manager starts the service: it runs until Ctrl+C.
        If Environment.GetCommandLineArgs().Contains("/console") Then
            ' OnStart and OnStop are protected, but Main is a shared member of the same class, so
            ' it can call them directly.
            Dim service As JalvotroMonitorEventService = CType(ServicesToRun(0), JalvotroMonitorEventService)
            Dim stopped As New System.Threading.ManualResetEvent(False)
            ' Setting Cancel keeps the process alive after Ctrl+C, so OnStop still runs before
            ' Main returns.
            AddHandler Console.CancelKeyPress, Sub(sender, e)
                                                   e.Cancel = True
                                                   stopped.Set()
                                               End Sub
            ' The args array is empty because OnStart does not read its arguments.
            service.OnStart(New String() {})
            stopped.WaitOne()
            service.OnStop()
            Return
        End If
        System.ServiceProcess.ServiceBase.Run(ServicesToRun)
    End Sub

    'Richiesto da Progettazione componenti
    'Può essere modificato utilizzando Progettazione componenti 
    'Non modificarlo nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        ' 
        'MyService
        '
        Me.ServiceName = "JalvotroMonitorEventService"

    End Sub

#End Region

    ''' <summary>
    ''' Loads the schedule from the config file, refuses to start if an update is in progress,
    ''' aligns the interval due times, then creates the timer. The timer setup sits outside the Try,
    ''' so it still runs when configuration loading failed. Only the update check's Return skips it.
    ''' </summary>
    Protected Overrides Sub OnStart(ByVal args() As String)
        Try
            loadCoustomProperty()

            'Verifica se c'è un aggiornamento in corso 
            Try
                ' Late-bound COM lookup by ProgID. If the object cannot be created or queried, the
                ' empty Catch lets the start go on.
                Dim oupd = CreateObject("FWUO_UPDATECHECK.CLSFW_UPDATECHECK")
                If oupd.isUpdating Then
                    oupd = Nothing
                    writeErrorLog("Attenzione: servizio non avviato, aggiornamento in corso")
                    ' Stop followed by Return means no timer is ever created for this run.
                    Me.Stop()
                    Return
                End If
                oupd = Nothing
            Catch ex As Exception
            End Try

            ' Pushes the first interval runs one full interval past the start time, so they do not
            ' fire on the first tick.
            SyncLast()
            writeLog("Servizio Avviato: " + System.AppDomain.CurrentDomain.BaseDirectory)
        Catch ex As Exception
            writeErrorLog("Attenzione: servizio non avviato correttamente, potrebbero esserci errori di configurazione :" & vbCrLf & ex.ToString)
        End Try


        timer = New System.Timers.Timer
        ' One-second ticks. The schedule checks in TimerFired decide whether anything runs, so
        ' this is only the polling rate.
        timer.Interval = 1000
        timer.Enabled = True
        nextElab = DateTime.Now.AddDays(-1)
        nextElabRiep = DateTime.Now.AddDays(-1)
        ' The first Elapsed comes one interval after Enabled is set, so the handler is attached in
        ' time.
        AddHandler timer.Elapsed, New System.Timers.ElapsedEventHandler(AddressOf Me.TimerFired)


    End Sub
    ''' <summary>
    ''' Disables the timer first so no new pass begins, then waits on pause if a pass is still
    ''' running.
    ''' </summary>
    Protected Overrides Sub OnStop()

        timer.Enabled = False
        If inElaborazione Then
            writeLog("In attesa che il servizio termini il lavoro")
            pause.WaitOne()
        End If

        writeLog("Servizio interrotto")
    End Sub
    ''' <summary>
    ''' Runs every second on a thread-pool thread. In once-a-day mode a pass runs when the date is
    ''' later than the last run's date and the time of day has reached the set time. Example: with
    ''' 02:30 set and a last run yesterday, the tick at 02:30:00 runs the pass and stores now, so
    ''' later ticks today do nothing. If the service starts at 10:00 after two idle days, the first
    ''' tick runs the pass because 02:30 has passed.
    ''' </summary>
    Public Sub TimerFired(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)
        ' Ticks that come during a running pass are dropped, not queued. They only log that the
        ' previous pass is still busy.
        If inElaborazione Then
            If indTipoRealtime <> tsTipoTemporizzazione.tsDisabilitata Then
                writeLog("" & vbTab & "..verifica Singola, precedente elaborazione in esecuzione ")
            End If
            If indTipoRiepilogo <> tsTipoTemporizzazione.tsDisabilitata Then
                writeLog("" & vbTab & "..verifica Riepilogativa, precedente elaborazione in esecuzione ")
            End If
            Return
        End If

        Dim dataOggi As DateTime = Now

        Try
            pause.Reset()
            inElaborazione = True

            ' considera la tipologia di elaborazione
            ' SINGOLA
            Select Case indTipoRealtime
                Case tsTipoTemporizzazione.tsOneTime
                    If dataOggi.Date > lastExecRealOneTime.Date AndAlso dataOggi.TimeOfDay >= timeReal Then
                        ' Connection strings are reloaded before each pass, so the database list
                        ' comes from the configuration read at that moment.
                        loadDbSettings()
                        elaboraRealtime()
                        lastExecRealOneTime = dataOggi
                        ' Persists the run time, so a restart on the same day does not run the
                        ' daily pass again.
                        SetConfig.UpdateLastExec("lastExecution1", lastExecRealOneTime, configfile)
                        writeLog("" & vbTab & "..verifica Singola, prossima esecuzione: " & CDate(lastExecRealOneTime.AddDays(1).Date) & "-" & timeReal.ToString)
                    End If
                Case tsTipoTemporizzazione.tsIntervallo
                    ' controllo mezzanotte per riallineare l'evento lastExecRealAllTime
                    If dataOggi > lastExecRealAllTime Then
                        loadDbSettings()
                        ' The next due time is set before the work, so the pass's length does not
                        ' shift the schedule. Example: 5 minutes and 30 seconds with a tick at
                        ' 10:00:00 gives 10:05:30. If the pass takes longer than that, the first
                        ' tick after it ends runs again at once.
                        lastExecRealAllTime = dataOggi.AddMinutes(intervalloRealtime).AddSeconds(intervalloSecRealtime)
                        elaboraRealtime()
                    End If
            End Select

            ' considera la tipologia di elaborazione
            ' RIEPILOGATIVA
            Select Case indTipoRiepilogo
                Case tsTipoTemporizzazione.tsOneTime
                    If dataOggi.Date > lastExecRiepilogOneTime.Date AndAlso dataOggi.TimeOfDay >= timeRiep Then
                        loadDbSettings()
                        elaboraRiepilogativo()
                        lastExecRiepilogOneTime = dataOggi
                        SetConfig.UpdateLastExec("lastExecution2", lastExecRiepilogOneTime, configfile)
                        writeLog("" & vbTab & "..verifica Riepilogativa, prossima esecuzione: " & CDate(lastExecRiepilogOneTime.AddDays(1).Date) & "-" & timeRiep.ToString("hh\:mm"))
                    End If
                Case tsTipoTemporizzazione.tsIntervallo
                    ' controllo mezzanotte per riallineare l'evento lastExecRiepilogAllTime
                    If Date.Compare(dataOggi, lastExecRiepilogAllTime) > 0 Then
                        loadDbSettings()
                        ' Same interval rule as the single pass, in whole minutes and without
                        ' seconds.
                        lastExecRiepilogAllTime = dataOggi.AddMinutes(intervalloRiepilogativo)
                        elaboraRiepilogativo()
                        writeLog("" & vbTab & "..verifica Riepilogativa, prossima esecuzione " & lastExecRiepilogAllTime.Hour.ToString("00") & ":" & lastExecRiepilogAllTime.Minute.ToString("00"))
                    End If
            End Select
        Catch excpt As Exception
            writeErrorLog("Attenzione si sono verificati degli errori  :" & vbLf & excpt.Message & " " & excpt.StackTrace)
        Finally
            ' Runs even when a pass throws, so the flag clears and OnStop is released.
            inElaborazione = False
            pause.Set()
        End Try
    End Sub

    ''' <summary>
    ''' Writes a default config file when none exists, then reads the schedule. A read error is
    ''' logged, and the scheduling fields keep whatever they held before.
    ''' </summary>
    Private Sub loadCoustomProperty()
        ' se file non esiste lo creo corretto
        If Not System.IO.File.Exists(configfile) Then
            SetConfig.CreateAppConfig(configfile)
        End If

        ' Lettura dei parametri di configurazione dal file di config
        Try
            loadAppSettings()
        Catch
            writeErrorLog("Attenzione sono stati riscontrati errori nella lettura del file di configurazione " & configfile)
        End Try

    End Sub

    ''' <summary>
    ''' Counts appSettings children in the file at configfile, but reads the values through
    ''' ConfigurationManager, the configuration loaded for the running executable. If no child is
    ''' found, both passes are disabled. fileLogName is read with no Try, so a missing key throws
    ''' here and is logged by loadCoustomProperty.
    ''' </summary>
    Private Sub loadAppSettings()
        ' lettura parametri appsettings
        Dim cAppCountSett As Integer = SetConfig.ChildNumber("appSettings", configfile)
        Dim tempSettings As New NameValueCollection
        ' The new collection is replaced at once by the AppSettings reference.
        tempSettings = System.Configuration.ConfigurationManager.AppSettings
        If cAppCountSett > 0 Then
            Try
                indTipoRealtime = CType(CInt(tempSettings.GetValues("notice1")(0)), tsTipoTemporizzazione)
            Catch
                indTipoRealtime = tsTipoTemporizzazione.tsDisabilitata
            End Try

            Try
                indTipoRiepilogo = CType(CInt(tempSettings.GetValues("notice2")(0)), tsTipoTemporizzazione)
            Catch
                indTipoRiepilogo = tsTipoTemporizzazione.tsDisabilitata
            End Try
            pathFileLog = CType(tempSettings.GetValues("fileLogName")(0), String)
            Try
                fileLogMonthsPreserve = CType(tempSettings.GetValues("fileLogMonthsPreserve")(0), Integer)
            Catch
                fileLogMonthsPreserve = 0
            End Try

            ' Gestione settaggi intervento singolo
            If indTipoRealtime = tsTipoTemporizzazione.tsIntervallo Then
                ' timer1 holds "minutes:seconds". Example: "5:30" gives 5 minutes and 30 seconds,
                ' and "5" gives 5 minutes with seconds left at 0.
                Dim s As String() = tempSettings.GetValues("timer1")(0).Split(":")
                intervalloRealtime = CType(s(0), Double)
                If s.Length > 1 Then intervalloSecRealtime = CType(s(1), Double)

                writeLog("Inizializzazione servizio - tipo: notifica singola intervallo: " & intervalloRealtime & "Min " & intervalloSecRealtime & "Sec")
            End If
            If indTipoRealtime = tsTipoTemporizzazione.tsOneTime Then
                lastExTimeHourMin = tempSettings.GetValues("timer1")(0).Split(":")
                ' timer1 must be "hour:minute" here. Example: "02:30" gives a TimeSpan of 2:30:00.
                ' A missing minute part throws IndexOutOfRange, which loadCoustomProperty catches.
                timeReal = New TimeSpan(CType(lastExTimeHourMin(0), Integer), CType(lastExTimeHourMin(1), Integer), 0)
                ' DateTime.Parse uses the current thread culture, so the stored lastExecution1
                ' text must match that culture.
                lastExecRealOneTime = DateTime.Parse(tempSettings.GetValues("lastExecution1")(0))
                writeLog("Inizializzazione servizio - tipo: notifica singola ore: " & lastExecRealOneTime & " - " & lastExTimeHourMin(0) & ":" & lastExTimeHourMin(1))
            End If

            ' Gestione settaggi intervento riepilogativo
            If indTipoRiepilogo = tsTipoTemporizzazione.tsIntervallo Then
                ' The whole timer2 value is converted to Double, so a "minutes:seconds" string
                ' fails here.
                intervalloRiepilogativo = CType(tempSettings.GetValues("timer2")(0), Double)
                writeLog("Inizializzazione servizio - tipo: notifica riepilogativa intervallo: " & intervalloRiepilogativo & "Min")
            End If
            If indTipoRiepilogo = tsTipoTemporizzazione.tsOneTime Then
                lastExTimeHourMin = tempSettings.GetValues("timer2")(0).Split(":")
                timeRiep = New TimeSpan(CType(lastExTimeHourMin(0), Integer), CType(lastExTimeHourMin(1), Integer), 0)
                lastExecRiepilogOneTime = DateTime.Parse(tempSettings.GetValues("lastExecution2")(0))

                'write event
                writeLog("Inizializzazione servizio - tipo: notifica riepilogativa ore: " & lastExecRiepilogOneTime & " - " & lastExTimeHourMin(0) & ":" & lastExTimeHourMin(1))
            End If
        Else
            ' servizio disabilitato
            indTipoRealtime = tsTipoTemporizzazione.tsDisabilitata
            indTipoRiepilogo = tsTipoTemporizzazione.tsDisabilitata
            'write event
            writeLog("Il Servizio JalvotroMonitorEventService non possiede alcuna configurazione riguardante la sezione di temporizzazione, potrebbe non essere configurato correttamente")
        End If

    End Sub
    ''' <summary>
    ''' Gives the interval modes their first due time. The intervals stay 0 unless interval mode was
    ''' configured, so other modes leave the due times at their default and are not affected.
    ''' </summary>
    Private Sub SyncLast()
        ' Sincronizzazione Last Execution intervento singolo
        If intervalloRealtime <> 0 Or intervalloSecRealtime <> 0 Then
            lastExecRealAllTime = Now.AddMinutes(intervalloRealtime).AddSeconds(intervalloSecRealtime)
        End If

        ' Sincronizzazione Last Execution intervento riepilogativo
        If intervalloRiepilogativo <> 0 Then
            lastExecRiepilogAllTime = Now.AddMinutes(intervalloRiepilogativo)
        End If
    End Sub

    ''' <summary>
    ''' Reads "ConnectionString0" to "ConnectionString" plus count-1 from the configuration. It
    ''' replaces each encrypted password with its decrypted text. On the first call only, it records
    ''' which databases support the workflow job. A failure on one entry is logged, and the loop
    ''' moves on to the next.
    ''' </summary>
    Private Sub loadDbSettings()

        Dim firstLoad As Boolean = checkWorkflow Is Nothing
        If firstLoad Then
            checkWorkflow = New Hashtable
        End If

        ' init, controllo se esistono
        Dim cConnCount As Integer = SetConfig.ChildNumber("connectionStrings", configfile)
        If cConnCount <= 0 Then
            writeErrorLog("Il Servizio JalvotroMonitorEventService non possiede alcuna configurazione riguardante la sezione database, potrebbe non essere configurato correttamente")
            If Me.CanStop Then
                ' Stop is called from another task because a synchronous Stop inside this tick
                ' would block in OnStop on pause. Only this tick's Finally sets pause.
                Task.Factory.StartNew(Sub() Me.Stop())
            End If
        End If
        connectionStrings.Clear()
        For i As Integer = 0 To cConnCount - 1
            Try
                Dim connString As String = ConfigurationManager.ConnectionStrings("ConnectionString" & i).ToString()
                ' The password is the fourth ";" segment with its first four characters removed.
                ' Example: "Pwd=ABC" gives "ABC". A string with fewer segments throws and is
                ' logged for that entry only.
                Dim pwd As String = connString.Split(";")(3).Substring(4)
                Dim decrypt As String = crypt.DecryptData(pwd)
                ' Replace swaps every occurrence of the encrypted text in the string, not only the
                ' password segment.
                connString = connString.Replace(pwd, decrypt)
                connectionStrings.Add(connString)

                ' Databases added after the first load are never checked for the workflow column
                ' until the service restarts.
                If firstLoad Then
                    If CheckWfoByConnString(connString) = True Then
                        ' Hashtable.Add throws on a duplicate id. The Catch logs it, and the
                        ' connection string stays in the list because it was added first.
                        checkWorkflow.Add(GetConnectionId(connString), True)
                    End If
                End If
            Catch ex As Exception
                writeErrorLog("loadDbSettings: " & ex.Message)
            End Try

        Next


    End Sub

    ''' <summary>
    ''' Returns the value of the fifth ";" segment. Example: "Initial Catalog=DB1" gives "DB1". If
    ''' the segment is missing, the whole string is returned. elaboraRealtime parses the id inline
    ''' in the same way, and its checkWorkflow lookup depends on both giving the same key.
    ''' </summary>
    Private Function GetConnectionId(ByVal connectionString As String) As String
        Try
            Return connectionString.Split(";")(4).Split("=")(1)
        Catch ex As Exception
            Return connectionString
        End Try
    End Function

    ''' <summary>
    ''' Converts the ADODB-style string to a SqlClient one. It returns True only when
    ''' FW90_TPSERVICES has the FW90_IDWFO column. A connection or query error is logged and gives
    ''' False.
    ''' </summary>
    Private Function CheckWfoByConnString(ByVal s As String) As Boolean
        Dim cs = TeamPortalServiceClient.ConnStringHelper.BuildFromADODBConnection(s)
        Dim sqlConnection1 As System.Data.SqlClient.SqlConnection = Nothing
        Dim cmd As System.Data.SqlClient.SqlCommand
        Dim reader As System.Data.SqlClient.SqlDataReader = Nothing
        Dim result As Boolean = False
        Dim returnValue As Integer = 0
        Try
            sqlConnection1 = New SqlClient.SqlConnection(cs)
            sqlConnection1.Open()
            cmd = New SqlClient.SqlCommand("SELECT (case when exists (select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME = 'FW90_TPSERVICES' 
                                and COLUMN_NAME = 'FW90_IDWFO') then 1 else 0 end) AS DBATTIVO", sqlConnection1)

            reader = cmd.ExecuteReader()
            If reader.Read Then
                ' EXISTS yields 1 or 0. An empty result keeps result at False.
                result = (reader("DBATTIVO") = 1)
            End If

            cmd = Nothing
            sqlConnection1.Close()
            sqlConnection1 = Nothing
        Catch ex As Exception
            writeErrorLog("Errore in CheckWfoByConnString: " & ex.Message)
        Finally
            If reader IsNot Nothing Then reader.Close()
            If sqlConnection1 IsNot Nothing Then sqlConnection1.Close()
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Runs the summary elaborator once per database. An exception on one database, including a
    ''' failure to open the connection, is logged and the loop continues.
    ''' </summary>
    Private Sub elaboraRiepilogativo()
        For Each connectionString As String In connectionStrings
            Try
                Dim numRowsAffected As Integer = ElaboaLogRiepilogativoBo(connectionString, LogFileName)
                ' The database name is parsed inline. A malformed string throws here after the
                ' work is done, and the failure is logged as a processing error.
                writeLog("" & vbTab & "* Notifica Riepilogativa Elaborate " & numRowsAffected & " Righe sul database " & connectionString.Split(";")(4).Split("=")(1))
            Catch ex As Exception
                writeLog("Attenzione si sono verificati degli errori consultare log Errori")
                writeErrorLog("Attenzione si sono verificati degli errori  :" & vbLf & ex.Message)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' For each database the three jobs run in order: the monitoring elaborator, the workflow
    ''' worker and the import/export elaborator. Each job has its own Try and records -1 on failure,
    ''' so later jobs still run. The message integration runs last, and its errors are logged
    ''' separately.
    ''' </summary>
    Private Sub elaboraRealtime()
        For Each connectionString As String In connectionStrings

            Dim connectionId As String = ""
            Dim countElaboratedMoniEngine As Integer
            Try
                ' If this parse throws, connectionId stays empty and the monitoring job is marked
                ' -1. The workflow job is then skipped.
                connectionId = connectionString.Split(";")(4).Split("=")(1)
                countElaboratedMoniEngine = Elabora_FWBO_MONENGINE_CLSFW_MONENGINE(connectionString, LogFileName)
            Catch ex As Exception
                writeLog("Attenzione si sono verificati degli errori consultare log Errori")
                writeErrorLog("Attenzione si sono verificati degli errori  :" & vbLf & ex.Message)
                countElaboratedMoniEngine = -1
            End Try

            Dim countElaboratedWfo As Integer = 0
            If Not connectionId = "" Then
                If checkWorkflow.Contains(connectionId) Then
                    Try
                        ' The workflow worker gets a log folder (the configured one or basepath),
                        ' while the other jobs get the full error log file path.
                        countElaboratedWfo = Elabora_WFO(TeamPortalServiceClient.ConnStringHelper.BuildFromADODBConnection(connectionString), IIf(String.IsNullOrEmpty(pathFileLog), basepath, pathFileLog))
                    Catch ex As Exception
                        writeLog("WFONotify: Attenzione si sono verificati degli errori consultare log Errori")
                        writeErrorLog("WFONotify: Attenzione si sono verificati degli errori  :" & vbLf & ex.Message)
                        countElaboratedWfo = -1
                    End Try
                End If
            End If


            Dim countElaboratedIe As Integer
            Try
                countElaboratedIe = Elabora_IEBO_ELABORA_CLSIE_ELABORA(connectionString, LogFileName)
            Catch ex As Exception
                writeLog("Attenzione si sono verificati degli errori consultare log Errori")
                writeErrorLog("Attenzione si sono verificati degli errori  :" & vbLf & ex.Message)
                countElaboratedIe = -1
            End Try

            If countElaboratedMoniEngine > 0 Then writeLog(String.Format("{0}* Importazione/Esportazione elaborate {1} Righe sul database. ConnectionId= {2}", vbTab, countElaboratedMoniEngine, connectionId))
            If countElaboratedWfo > 0 Then writeLog(String.Format("{0}* Importazione/Esportazione WFO elaborate {1} Righe sul database. ConnectionId= {2}", vbTab, countElaboratedWfo, connectionId))
            If countElaboratedIe > 0 Then writeLog(String.Format("{0}* Notifica Singola Elaborate {1} Righe sul database. ConnectonId={2}", vbTab, countElaboratedIe, connectionId))

            ' "Nothing to process" is logged only when all three counts are exactly 0. A -1 from
            ' any job suppresses it.
            If (countElaboratedMoniEngine = 0 AndAlso countElaboratedWfo = 0 AndAlso countElaboratedIe = 0) Then
                ' Only placeholder {2} appears in the format, so the tab and count arguments are
                ' ignored.
                writeLog(String.Format("Nessuna riga da elaborare sul database. ConnectionId= {2}", vbTab, countElaboratedWfo, connectionId))
            End If

            ' gestione Polyedro
            Dim sqlConnection1 As System.Data.SqlClient.SqlConnection = Nothing
            Dim reader As System.Data.SqlClient.SqlDataReader = Nothing
            Try


                Dim cs = TeamPortalServiceClient.ConnStringHelper.BuildFromADODBConnection(connectionString)
                Dim cmd As System.Data.SqlClient.SqlCommand
                Dim result As Boolean = False
                Dim returnValue As Integer = 0
                sqlConnection1 = New SqlClient.SqlConnection(cs)
                sqlConnection1.Open()
                ' OBJECT_ID returns NULL when the table does not exist, and then the integration
                ' is skipped for this database.
                cmd = New SqlClient.SqlCommand("SELECT OBJECT_ID('dbo.FW90_TPSERVICES', 'U') AS C", sqlConnection1)

                reader = cmd.ExecuteReader()

                reader.Read()
                result = reader("C") IsNot DBNull.Value
                reader.Close()
                cmd.Dispose()
                If result Then
                    ' Each service-2 row is joined with the procedure id of every service-1 row.
                    ' With no service-1 row the loop body never runs. With several, each service-2
                    ' row repeats once per procedure id.
                    cmd = New SqlClient.SqlCommand("SELECT FW90_URL, FW90_USERNAME, FW90_PWD, FW90_NUMMSGDAPROC, FW90_FLGATTIVO, TBPROC.FW90_IDPROCEDURATP   FROM FW90_TPSERVICES WITH (NOLOCK) INNER JOIN (SELECT FW90_IDPROCEDURATP FROM FW90_TPSERVICES (NOLOCK) WHERE FW90_IDSERVIZIO = 1) AS TBPROC ON 1 = 1  WHERE FW90_IDSERVIZIO = 2", sqlConnection1)

                    reader = cmd.ExecuteReader()

                    While reader.Read()
                        ' NULL columns fall back to "", 0, or inactive.
                        Dim flagAttivo As Boolean = If(reader("FW90_FLGATTIVO") IsNot DBNull.Value, CInt(reader("FW90_FLGATTIVO")) = 1, False)
                        Dim url As String = If(reader("FW90_URL") Is DBNull.Value, "", reader("FW90_URL"))
                        Dim uname As String = If(reader("FW90_USERNAME") Is DBNull.Value, "", reader("FW90_USERNAME"))
                        Dim pwd As String = If(reader("FW90_PWD") Is DBNull.Value, "", reader("FW90_PWD"))
                        Dim numMsg As Integer = If(reader("FW90_NUMMSGDAPROC") Is DBNull.Value, 0, reader("FW90_NUMMSGDAPROC"))
                        Dim idProc As Integer = If(reader("FW90_IDPROCEDURATP") Is DBNull.Value, 0, reader("FW90_IDPROCEDURATP"))

                        If flagAttivo Then

                            Dim sp As New SolraDex.Alyante.Security.PasswordStorage
                            ' The stored password is XOR-encrypted and decrypted before the client
                            ' is built.
                            Dim tpIntegr As New TeamPortalServiceClient.TpMessageServiceIntegration(url, uname, sp.XORDecrypt(pwd), cs)
                            ' Messages from the integration go to this service's log files through
                            ' IJalvotroLog.
                            tpIntegr._log = Me


                            ' A NULL id reads as 0. For -1 or 0 the error is logged and GoTo
                            ' leaves the While and the Try. The Finally still closes the reader
                            ' and disposes the connection, and any remaining rows of this database
                            ' are skipped. Other negative ids do nothing.
                            Select Case idProc
                                Case -1
                                    writeErrorLog(String.Format("ERRORE LETTURA ID PROCEDURA TEAMPORTAL"))
                                    GoTo continueloop
                                Case 0
                                    writeErrorLog(String.Format("NON E' ANCORA STATA IMPOSTATA UNA PROCEDURA TEAMPORTAL. IMPOSSIBILE NOTIFICARE."))
                                    GoTo continueloop
                                Case Is > 0

                                    ' Fetches up to numMsg messages that have not been processed
                                    ' for this procedure.
                                    Dim listMsg = tpIntegr.ExtractNotProcessedMessages(idProc, numMsg)
                                    For Each p In listMsg
                                        Dim reply = tpIntegr.NotifyToPortal(idProc, p)
                                        If reply.IsOk Then

                                        Else
                                            writeErrorLog("[Integrazione TP] WS CALL ERROR. Attenzione si sono verificati degli errori.  Datail: " & reply.ToString())
                                        End If

                                        ' The reply is processed even when the call failed. Only
                                        ' replies it accepts raise the count.
                                        Dim ok = tpIntegr.ProcessMessageReply(reply)
                                        If ok = False Then
                                            writeErrorLog("[Integrazione TP] Attenzione si sono verificati degli errori.  Datail: " & reply.ToString())
                                        Else
                                            ' The count is not reset between rows, so the logged
                                            ' total builds up across all rows of this database.
                                            returnValue = returnValue + 1
                                        End If



                                    Next

                                    writeLog(String.Format("{0}* Invio messaggi Polyedro elaborati {1} messaggi sul database. ProceduraId={2}", vbTab, returnValue, idProc))
                            End Select
                        Else
                            writeLog("Integrazione con TP non abilitata")
                        End If
                    End While
                    reader.Close()
                End If
                sqlConnection1.Close()
                sqlConnection1.Dispose()
                sqlConnection1 = Nothing

            Catch ex As Exception
                writeErrorLog("Errore in ElaboraRealtime: " & ex.Message)
            Finally
                If reader IsNot Nothing Then reader.Close()
                If sqlConnection1 IsNot Nothing Then sqlConnection1.Dispose()
            End Try

' The label sits just before Next, so GoTo continueloop moves straight to the next database.
continueloop:
        Next

    End Sub

    ''' <summary>
    ''' Opens an ADODB connection with client-side cursors, a 100-second connect timeout and a
    ''' 30-second command timeout. A failure to open is rethrown, and the caller records -1. It then
    ''' checks whether the database is upgrading, starts the daily log cleanup and runs the realtime
    ''' elaboration. Errors after opening are logged and not rethrown, so the returned count can be
    ''' negative. It is 0 when the upgrade check skips the work.
    ''' </summary>
    Private Function Elabora_FWBO_MONENGINE_CLSFW_MONENGINE(ByVal connS As String, ByVal logFile As String) As Integer

        Dim oConn As New Connection()
        oConn.ConnectionString = connS

        With oConn
            .CursorLocation = CursorLocationEnum.adUseClient
            .ConnectionTimeout = 100
            .CommandTimeout = 30
            Try
                .Open()
            Catch ex As Exception
                Throw ex
            End Try
        End With

        Dim oEvtLogElaborator As Object
        Dim descError As String
        Dim risultato As Integer

        oEvtLogElaborator = CreateObject("FWBO_MONENGINE.CLSFW_MONENGINE")
        Try
            ' GoTo chiudi jumps to the cleanup block, so the connection is still closed and the
            ' COM object released.
            If IsDbUpdating(oConn) Then
                writeErrorLog("Database in aggiornamento")
                GoTo chiudi
            End If

            'MonEngine Aggiorna i file
            CancellaFileMonEngine()

            oEvtLogElaborator.NomeFileLogErrori = logFile
            oEvtLogElaborator.ConnectionADO = oConn
            risultato = oEvtLogElaborator.ElaboraLogTempoReale
            If oEvtLogElaborator.descError IsNot Nothing Then
                descError = oEvtLogElaborator.descError
            Else
                descError = ""
            End If

            ' A negative result or any error text becomes an exception, which the Catch just below
            ' logs.
            If risultato < 0 Or descError <> "" Then
                Throw New Exception(oEvtLogElaborator.Stato & "-" & descError)
            End If
        Catch ex As Exception
            writeErrorLog("Elabora_FWBO_MONENGINE_CLSFW_MONENGINE: " & ex.Message)
        End Try

chiudi:
        Try
            oConn.Close()
            ' ReleaseComObject frees the COM component now instead of waiting for garbage
            ' collection.
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oEvtLogElaborator)
        Catch ex As Exception
            writeErrorLog("ElaboaLogRiepilogativoBo: " & ex.Message)
        End Try

        Return risultato

    End Function
    ''' <summary>
    ''' Day of the year of the last cleanup start. The -1 start value makes the first pass run it.
    ''' </summary>
    Private lastCheckMonEngineLog As Integer = -1
    Private Sub CancellaFileMonEngine()


        ' Comparing day-of-year numbers limits the cleanup to one start per calendar day.
        If Me.lastCheckMonEngineLog <> Date.Today.DayOfYear Then

            If fileLogMonthsPreserve > 0 Then
                ' While an earlier cleanup is still running, the day is not recorded, so the next
                ' pass tries again.
                If (cleanupTask Is Nothing OrElse cleanupTask.IsCompleted) Then
                    writeLog("Avvio Cancellazione log")
                    Me.lastCheckMonEngineLog = Date.Today.DayOfYear
                    cleanupTask = Task.Factory.StartNew(
                    Sub()
                        Try
                            ' The If operator falls back to basepath only when pathFileLog is
                            ' Nothing. An empty string is used as it is.
                            Dim filepath = If(pathFileLog, basepath)

                            Dim datacanc As Date = Today


                            Dim dirinfo = New IO.DirectoryInfo(filepath)
                            Dim files = dirinfo.GetFiles()
                            Dim filetouch As IO.FileInfo

                            Dim countFilesDeleted = 0

                            ' Keeps the configured number of months. Example: 3 months on any day
                            ' gives a cutoff three calendar months earlier, and files created
                            ' before it are removed.
                            datacanc = datacanc.AddMonths(-fileLogMonthsPreserve)

                            For Each filetouch In files
                                If filetouch.CreationTime.Date < datacanc Then
                                    ' The extension is compared in lower case, so ".TXT" and
                                    ' ".Log" files are deleted too, along with any .txt or .log
                                    ' file in that folder.
                                    If (filetouch.Extension.ToLower() = ".txt" OrElse filetouch.Extension.ToLower() = ".log") Then
                                        My.Computer.FileSystem.DeleteFile(filepath & "\" & filetouch.Name)
                                        countFilesDeleted = countFilesDeleted + 1
                                    End If
                                End If

                            Next filetouch

                            If countFilesDeleted > 0 Then
                                writeLog("Cancellati n." & countFilesDeleted & " files in (" & filepath & ") con data < " & datacanc.ToString() & ".")
                            End If

                        Catch ex As Exception

                        End Try
                    End Sub)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns -1 if Initialize returns a non-zero value or an exception occurs before processing.
    ''' Otherwise it returns the event count. A non-zero StatusCode after processing is logged as an
    ''' error, but the count set before the throw is still returned.
    ''' </summary>
    Private Function Elabora_WFO(ByVal connS As String, ByVal logFile As String) As Integer
        Dim returnValue As Integer = -1
        Dim middletier As SolraDex.FenriVia.WFO.MonEngine.BackWorker = Nothing

        Try

            middletier = New SolraDex.FenriVia.WFO.MonEngine.BackWorker(connS, logFile)

            Dim ret = middletier.Initialize()

            If ret = 0 Then
                returnValue = middletier.ElaboraEventi()


                If middletier.StatusCode <> 0 Then
                    Dim s As String = middletier.ErrorDescription
                    Throw New Exception(s)
                End If
            End If

            middletier = Nothing
        Catch ex As Exception
            writeErrorLog("Elabora_WFO: " & ex.Message)

        Finally

        End Try

        Return returnValue
    End Function

    ''' <summary>
    ''' Works like the realtime elaborator but calls the summary entry point and does no log
    ''' cleanup. A failure to open the connection is rethrown to elaboraRiepilogativo. Later errors
    ''' are only logged.
    ''' </summary>
    Private Function ElaboaLogRiepilogativoBo(ByVal connS As String, ByVal logFile As String) As Integer

        Dim oConn As New Connection()
        oConn.ConnectionString = connS

        With oConn
            .CursorLocation = CursorLocationEnum.adUseClient
            .ConnectionTimeout = 100
            .CommandTimeout = 30
            Try
                .Open()
            Catch ex As Exception
                Throw ex
            End Try
        End With

        Dim oEvtLogElaborator As Object
        Dim descError As String
        Dim risultato As Integer

        oEvtLogElaborator = CreateObject("FWBO_MONENGINE.CLSFW_MONENGINE")
        Try

            If IsDbUpdating(oConn) Then
                writeErrorLog("Database in aggiornamento")
                GoTo chiudi
            End If

            oEvtLogElaborator.ConnectionADO = oConn
            oEvtLogElaborator.NomeFileLogErrori = logFile
            risultato = oEvtLogElaborator.ElaboraLogRiepilogativo
            If oEvtLogElaborator.descError IsNot Nothing Then
                descError = oEvtLogElaborator.descError
            Else
                descError = ""
            End If
            If risultato < 0 Or descError <> "" Then
                Throw New Exception(oEvtLogElaborator.Stato & "-" & descError)
            End If
        Catch ex As Exception
            writeErrorLog("ElaboaLogRiepilogativoBo: " & ex.Message)
        End Try

chiudi:
        Try
            oConn.Close()
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oEvtLogElaborator)
        Catch ex As Exception
            writeErrorLog("ElaboaLogRiepilogativoBo: " & ex.Message)
        End Try

        Return risultato
    End Function

    ''' <summary>
    ''' Passes the server, user and password from the second to fourth ";" segments, and the fifth
    ''' segment's value as the argument to Elabora. These are fixed positions, so the connection
    ''' string must keep that order. Since the callers pass strings from connectionStrings, the
    ''' password here is already decrypted.
    ''' </summary>
    Public Function Elabora_IEBO_ELABORA_CLSIE_ELABORA(ByVal connS As String, ByVal logFile As String) As Long

        Dim oConn As New Connection()
        oConn.ConnectionString = connS

        With oConn
            .CursorLocation = CursorLocationEnum.adUseClient
            .ConnectionTimeout = 100
            .CommandTimeout = 30
            Try
                .Open()
            Catch ex As Exception
                Throw ex
            End Try
        End With

        Dim oEvtLogElaborator As Object
        Dim risultato As Long
        Dim descError As String = ""
        Dim ret As String
        oEvtLogElaborator = CreateObject("IEBO_ELABORA.CLSIE_ELABORA")
        If Not String.IsNullOrEmpty(connS) Then
            oEvtLogElaborator.ConnectionADO = oConn
            oEvtLogElaborator.NomeServer = connS.Split(";")(1).Split("=")(1)
            oEvtLogElaborator.UtenteSQL = connS.Split(";")(2).Split("=")(1)
            oEvtLogElaborator.PwdUtenteSQL = connS.Split(";")(3).Split("=")(1)
            descError = connS.Split(";")(4).Split("=")(1)
        End If
        Try
            ' If Elabora throws, the error is logged and risultato stays 0, so the method returns
            ' 0 instead of throwing.
            risultato = oEvtLogElaborator.Elabora(descError)
        Catch ex As Exception
            writeErrorLog("Elabora_IEBO_ELABORA_CLSIE_ELABORA: " & ex.Message)
        End Try
        ' The state and description are read before the COM object is released, because the throw
        ' below comes after the release.
        If risultato < 0 Then
            ret = oEvtLogElaborator.Stato & "-" & oEvtLogElaborator.DescrizioneErrore
        Else
            ret = ""
        End If

        Try
            oConn.Close()
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oEvtLogElaborator)
        Catch ex As Exception
            writeErrorLog("Elabora_IEBO_ELABORA_CLSIE_ELABORA: " & ex.Message)
        End Try

        If risultato < 0 Then
            ' A negative result is rethrown after cleanup, so elaboraRealtime logs it and records
            ' -1.
            Throw New Exception(ret)
        End If
        Return risultato
    End Function

    ''' <summary>
    ''' Writes to one file per day, named LogMonitorEventi_ plus the yyyyMMdd date and ".txt". Like
    ''' LogFileName, it falls back to basepath when no log folder is set.
    ''' </summary>
    Public Sub writeLog(ByVal strMessage As String) Implements IJalvotroLog.writeLog
        Const msgFormat As String = "{0} : {1}"
        Diagnostics.Debug.WriteLine(String.Format(msgFormat, Date.Now.ToString("G", MCulture), strMessage))
        ' There is one file per day, named LogMonitorEventi_ followed by yyyyMMdd and ".txt".
        ' Like LogFileName, it falls back to basepath when no log folder is set.
        Dim fileName As String = Path.Combine(If(String.IsNullOrEmpty(pathFileLog), basepath, pathFileLog), "LogMonitorEventi_" & Now.Date.ToString("yyyyMMdd") & ".txt")
        writeTxtFile(strMessage, fileName)
    End Sub

    Public Sub writeErrorLog(ByVal strMessage As String) Implements IJalvotroLog.writeErrorLog
        Diagnostics.Debug.WriteLine(String.Format("{0} : {1}", Date.Now.ToString("G", MCulture), strMessage))
        ' Errors go to the separate daily Error_ file given by LogFileName.
        writeTxtFile(strMessage, LogFileName)
    End Sub
    ''' <summary>
    ''' Builds the daily error log path. basepath comes from AppDomain.BaseDirectory and ends with a
    ''' separator, so plain concatenation is enough there.
    ''' </summary>
    Private ReadOnly Property LogFileName()
        Get
            If (String.IsNullOrEmpty(pathFileLog)) Then
                Return basepath & "Error_LogMonitorEventi_" & Now.Date.ToString("yyyyMMdd") & ".txt"
            Else
                Return Path.Combine(pathFileLog, "Error_LogMonitorEventi_" & Now.Date.ToString("yyyyMMdd") & ".txt")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Serializes writes from the timer thread and the cleanup task. This matters because each
    ''' write opens the file with FileShare.None.
    ''' </summary>
    Private ReadOnly logLock As New Object
    Private Sub writeTxtFile(ByVal strMessage As String, ByVal strLogFile As String)
        SyncLock logLock
            ' FileMode.Append creates the file when missing and positions at its end.
            Using logstream = New FileStream(strLogFile, FileMode.Append, FileAccess.Write, FileShare.None)
                Using log As StreamWriter = New StreamWriter(logstream)
                    log.WriteLine("{0} - {1}", DateTime.Now.ToString("G", MCulture), strMessage)
                    log.Close()
                End Using
                logstream.Close()
            End Using
        End SyncLock
    End Sub

    ''' <summary>
    ''' Maps the hive enum to its root key and opens the subkey read-only. The value found is
    ''' returned as a String. ErrInfo receives the exception message, or a fixed message when
    ''' nothing was found. Because VB compares Nothing equal to "", a missing subkey or value counts
    ''' as not found.
    ''' </summary>
    Public Function GetRegValue(ByVal Hive As RegistryHive, ByVal Key As String, ByVal ValueName As String, Optional ByRef ErrInfo As String = "") As String
        Dim retval As String
        Dim regKey As RegistryKey

        Select Case Hive
            Case RegistryHive.ClassesRoot
                regKey = Registry.ClassesRoot
            Case RegistryHive.CurrentConfig
                regKey = Registry.CurrentConfig
            Case RegistryHive.CurrentUser
                regKey = Registry.CurrentUser
            Case RegistryHive.DynData
                regKey = Registry.DynData
            Case RegistryHive.LocalMachine
                regKey = Registry.LocalMachine
            Case RegistryHive.PerformanceData
                regKey = Registry.PerformanceData
            Case RegistryHive.Users
                regKey = Registry.Users
        End Select

        Try
            Dim objRegKey As RegistryKey = regKey.OpenSubKey(Key)
            If Not objRegKey Is Nothing Then
                ' GetValue returns Object. The implicit conversion to String works only for values
                ' that can convert to text.
                retval = objRegKey.GetValue(ValueName)
            End If
        Catch ex As Exception
            ErrInfo = ex.Message
        Finally
            If ErrInfo = "" And retval = "" Then
                ErrInfo = "No value found for requested registry key"
            End If
            GetRegValue = retval
        End Try
    End Function

    ''' <summary>
    ''' Calls a scalar database function and returns its UPDATING flag. Any error is logged, and the
    ''' function then returns the default False, so processing goes ahead.
    ''' </summary>
    Private Function IsDbUpdating(ByVal Conn As Connection) As Boolean
        Try
            With Conn
                Dim incorso As Boolean
                Dim rsUpdating As Recordset = .Execute("SELECT dbo.FNFW_INUPGRADE() AS UPDATING")
                incorso = rsUpdating.Fields("UPDATING").Value
                rsUpdating = Nothing
                Return incorso
            End With
        Catch ex As Exception
            writeErrorLog("IsDbUpdating: " & ex.Message)
        End Try
    End Function


End Class

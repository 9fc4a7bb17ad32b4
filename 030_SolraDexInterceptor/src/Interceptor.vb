Imports SolraDex.Interceptor.PropertyCodes
Imports SolraDex.Framework.DAL
Imports System.IO
Imports System.ComponentModel
Imports System.Data.SqlClient


''' <summary>
''' Watches an origin folder and its subfolders for new or renamed files, checks each against the
''' configured rules (Controllore) in order, moves the file matched by the first rule into the
''' destination folder under a time-stamped name, and records it through the stored procedure
''' SPIE_INTERCEPTOR_INSERT. Avvia loads the configuration and connections, purges old files,
''' validates the paths, processes files already waiting and XML entries left queued, and then
''' enables the watcher and the two timers; Arresta disables them. Each recorded item is first
''' serialized to XML next to the moved file. When the database insert fails, the XML path joins
''' VociDaInserire and a copy goes to the temporary folder; the 30-second timer retries those
''' entries and rescans the origin. The watcher and timer handlers share the gestioneFile lock, and
''' every log write shares scritturaLog, so files, the queue and the log are handled one at a time.
''' </summary>
Public Class Interceptor

    ''' <summary>
    ''' Stays Nothing until Avvia has passed validation, and Stato reports Fermo while it is
    ''' Nothing.
    ''' </summary>
    Private watcher As System.IO.FileSystemWatcher

    Private _configurazione As Configurazione
    Private _connessioni As Connessioni

    ''' <summary>
    ''' Starts as a bare file name. Each successful CaricaConfigurazione prefixes it with the
    ''' temporary folder, and CreateFile truncates it on start.
    ''' </summary>
    Private _filename As String = "InteceptorLog.txt"

    ''' <summary>
    ''' Re-entry guard for ElaboraVociDaInserireTemporanee. It is set for the whole pass and cleared
    ''' at its end, so a nested call returns at once.
    ''' </summary>
    Private StoElaborandoVociDaInserireTemporanee As Boolean = False
    Private EsistonoVociDaInserire As Boolean = False
    ''' <summary>
    ''' Queue of XML paths whose database insert failed, keyed by the path itself, so the same path
    ''' is queued only once. Entries leave it only after a successful retry.
    ''' </summary>
    Private VociDaInserire As New Informazioni

    Public Delegate Sub CambioStatoHandler(ByVal sender As Object, ByVal e As CambioStatoEventArgs)
    Public Delegate Sub FileGestitoHandler(ByVal sender As Object, ByVal e As FileGestitoEventArgs)
    Public Delegate Sub FileIntercettatoHandler(ByVal sender As Object, ByVal e As FileIntercettatoEventArgs)
    Public Delegate Sub FileTemporaneoRecuperatoHandler(ByVal sender As Object, ByVal e As FileTemporaneoRecuperatoEventArgs)
    Public Delegate Sub InformazioneHandler(ByVal sender As Object, ByVal e As InformazioneEventArgs)

    ''' <summary>
    ''' Each Alza* method below writes a log line before raising the matching event, so handlers run
    ''' after the message is on disk.
    ''' </summary>
    Public Event NotificaCambioStato As CambioStatoHandler
    Public Event NotificaFileIntercettato As FileIntercettatoHandler
    Public Event NotificaFileGestito As FileGestitoHandler
    Public Event NotificaFileTemporaneoRecuperato As FileTemporaneoRecuperatoHandler
    Public Event NotificaInformazione As InformazioneHandler

    Private WithEvents TimerVociDaInserire As System.Timers.Timer
    Private WithEvents TimerCancFiles As System.Timers.Timer
    ''' <summary>
    ''' Set when the configuration or connection file cannot be read or holds an unencrypted SQL
    ''' password. While it is set, Stato reports ErroreLetturaXML whatever the watcher's state.
    ''' </summary>
    Private bolLoadingXML As Boolean = False

    Public ReadOnly Property Configurazione() As Configurazione
        Get
            Return _configurazione
        End Get
    End Property

#Region "Costruttori"

    ''' <summary>
    ''' Both timers are created disabled. The insert retry runs every 30,000 ms (30 s), and the
    ''' purge runs every 86,400,000 ms (24 h). Avvia and Arresta switch them on and off.
    ''' </summary>
    Sub New()
        Me.TimerVociDaInserire = New System.Timers.Timer
        Me.TimerVociDaInserire.Interval = 30000
        Me.TimerCancFiles = New System.Timers.Timer
        Me.TimerCancFiles.Interval = 86400000
    End Sub

#End Region

#Region "Proprietà"

    ''' <summary>
    ''' The XML error flag is checked first, so a failed load reads as ErroreLetturaXML even when a
    ''' watcher from an earlier start is still raising events.
    ''' </summary>
    Public ReadOnly Property Stato() As EnumInterceptorState
        Get
            If Not Me.bolLoadingXML Then
                If Me.watcher Is Nothing Then
                    Return EnumInterceptorState.Fermo
                Else
                    If Me.watcher.EnableRaisingEvents Then
                        Return EnumInterceptorState.Avviato
                    Else
                        Return EnumInterceptorState.Fermo
                    End If
                End If
            Else
                Return EnumInterceptorState.ErroreLetturaXML
            End If
        End Get
    End Property

#End Region

#Region "Metodi"

    ''' <summary>
    ''' The steps must stay in this order. The configuration must exist before any log write,
    ''' because writeLogInterceptor reads the log folder from it. Validation must pass before the
    ''' scans, and the scans run before the watcher exists, so no watcher event competes with them.
    ''' </summary>
    Public Sub Avvia()

        ' A failed load that leaves no configuration throws out of Avvia. A False result stops
        ' start-up only when the state reports an XML error.
        If Not CaricaConfigurazione() Then
            If Me.Stato = EnumInterceptorState.ErroreLetturaXML Then Exit Sub
        End If

        ' A connection whose SqlPassword is not encrypted sets the XML error flag and returns
        ' False, which ends start-up here.
        If Not CaricaAnagraficaConnessioni() Then
            If Me.Stato = EnumInterceptorState.ErroreLetturaXML Then Exit Sub
        End If

        ' The daily purge timer is switched on before validation. A start that fails validation
        ' below still leaves it running.
        Me.TimerCancFiles.Enabled = True

        ' A one-off purge at start, so stale files go without waiting a day for the first timer
        ' tick.
        If _configurazione.EliminaFileObsoleti Then
            'Cancello i file obsoleti
            CancellaFile(Me.Configurazione.PercorsoDestinazione, Me.Configurazione.NumeroMesiEliminazionerecord)
            'Cancello i file di log obsoleti
            Dim bLog = CStr(IIf(Me.Configurazione.PercorsoFileLog <> "", Me.Configurazione.PercorsoFileLog, System.AppDomain.CurrentDomain.BaseDirectory + "Interceptor\Log\"))
            CancellaFile(bLog, Me.Configurazione.NumeroMesiEliminazionerecord)
        End If
        ' Validation comes after the purge, and when it fails Avvia returns without creating a
        ' watcher, so Stato stays Fermo.
        If Not ValidaConfigurazione() Then Exit Sub

        Me.CreateFile()
        ' Files that arrived while the service was down are fed through OnCreated, oldest first,
        ' before the watcher starts.
        Me.VerificaIniziale(_configurazione.PercorsoOrigine)
        ' Recovers XML entries left in the temporary folder by earlier failed inserts and retries
        ' them once right away.
        Me.VerificaInizialeFileTemporanei(_configurazione.PercorsoTemporaneo)

        Me.watcher = New System.IO.FileSystemWatcher()
        InitializeFileSystemWatcher(Me.watcher, _configurazione.PercorsoOrigine)

        Me.watcher.EnableRaisingEvents = True
        Me.TimerVociDaInserire.Enabled = True
        AlzaEventoCambioStato(New CambioStatoEventArgs(EnumInterceptorState.Avviato))

    End Sub

    ''' <summary>
    ''' Deletes the files directly in percorso, not in its subfolders, whose creation day is
    ''' strictly earlier than today minus FromData months. With FromData = 3, a file created three
    ''' months and one day ago is removed, and one created exactly three months ago is kept. A
    ''' missing folder is skipped silently, and a summary line is logged only when at least one file
    ''' was deleted.
    ''' </summary>
    Private Sub CancellaFile(ByVal percorso As String, ByVal FromData As Integer)
        Dim dat As Date = Today
        Dim dirinfo As New System.IO.DirectoryInfo(percorso)
        If Not dirinfo.Exists Then Exit Sub
        Dim files() As System.IO.FileInfo = dirinfo.GetFiles
        Dim filein As System.IO.FileInfo
        Dim CanFiles As Integer = 0
        dat = dat.AddMonths(-FromData)
        For Each filein In files
            If filein.CreationTime.Date < dat Then
                My.Computer.FileSystem.DeleteFile(percorso & "\" & filein.Name)
                CanFiles += 1
            End If
        Next
        If CanFiles > 0 Then
            writeLogInterceptor("Cancellati n." & CanFiles & " files in (" & percorso & ") con data < " & dat & ".")
        End If
    End Sub

    ''' <summary>
    ''' Does nothing if Avvia never created a watcher. Otherwise it disables events and both timers,
    ''' but keeps the watcher and the queue, so a later Avvia picks up the queued entries again.
    ''' </summary>
    Public Sub Arresta()
        If watcher Is Nothing Then Exit Sub
        Me.watcher.EnableRaisingEvents = False
        Me.TimerVociDaInserire.Enabled = False
        Me.TimerCancFiles.Enabled = False
        AlzaEventoCambioStato(New CambioStatoEventArgs(EnumInterceptorState.Fermo))
    End Sub

    ''' <summary>
    ''' IncludeSubdirectories makes events fire for the whole tree, but Verifica accepts a file only
    ''' when its own folder equals a rule's Percorso.
    ''' </summary>
    Private Sub InitializeFileSystemWatcher(ByRef fsw As System.IO.FileSystemWatcher, ByVal path As String)
        fsw.Path = path
        fsw.IncludeSubdirectories = True
        AddHandler fsw.Created, AddressOf Me.OnCreated
        AddHandler fsw.Renamed, AddressOf Me.OnRenamed
    End Sub

    ''' <summary>
    ''' A rename is treated as a new file. A file written under a temporary name and renamed into a
    ''' rule's filter is therefore still picked up.
    ''' </summary>
    Private Sub OnRenamed(ByVal source As Object, ByVal e As System.IO.RenamedEventArgs)
        Dim finfo As New System.IO.FileInfo(e.FullPath)
        Dim eNew As New System.IO.FileSystemEventArgs(WatcherChangeTypes.Created, finfo.DirectoryName, e.Name)
        OnCreated(Me, eNew)
    End Sub

    ' Mono raises the watcher's events on several threads at once, and the timer's rescan lists the
    ' same files: the files are handled one at a time, as the handlers (and the log file and the
    ' queue of items to insert that they share) expect, and a file already moved is not taken again.
    Private ReadOnly gestioneFile As New Object

    ''' <summary>
    ''' Rules are tried in list order and only the first match handles the file, so the order of
    ''' ElencoControllori sets priority. A file that no rule matches is left in place and seen again
    ''' by every rescan.
    ''' </summary>
    Private Sub OnCreated(ByVal source As Object, ByVal e As System.IO.FileSystemEventArgs)
        SyncLock gestioneFile
        ' A file already moved by a concurrent event or by the rescan no longer exists at its
        ' origin path and is skipped.
        If Not System.IO.File.Exists(e.FullPath) Then Exit Sub
        For Each c As Controllore In Me._configurazione.ElencoControllori
            If Verifica(c, e.FullPath) Then
                AlzaEventoFileIntercettato(New FileIntercettatoEventArgs(c, e.FullPath))
                Select Case c.StrutturaFile
                    Case EnumStrutturaFile.conIntestazione
                        GestisciIlFileConIntestazione(e.FullPath, c)
                    Case EnumStrutturaFile.senzaIntestazione
                        GestisciIlFileSenzaIntestazione(e.FullPath, c)
                    Case EnumStrutturaFile.compresso
                        GestisciIlFileCompresso(e.FullPath)
                End Select
                Exit For
            End If
        Next
        End SyncLock
    End Sub

    ''' <summary>
    ''' A file matches when the rule's Percorso equals either its full path or its own folder,
    ''' compared case-insensitively. A file one level deeper does not match. The name is then tested
    ''' with the VB Like operator, both sides upper-cased, so the filter "*.CSV" accepts
    ''' "ordini.csv". A missing or empty filter accepts every name.
    ''' </summary>
    Public Function Verifica(ByVal c As Controllore, ByVal fullpath As String) As Boolean
        'verifica se il file rispetta le prorità del controllore
        Dim Success As Boolean = False
        Dim filename As String
        Dim finfo As New System.IO.FileInfo(fullpath)
        'verifica il percorso
        If c.Percorso Is Nothing Then
            Success = False
        ElseIf fullpath.ToUpper = c.Percorso.ToString.ToUpper Then
            Success = True
        ElseIf finfo.DirectoryName.ToUpper = c.Percorso.ToString.ToUpper Then
            Success = True
        Else
            Success = False
        End If
        If Success = False Then Return False
        filename = finfo.Name
        If c.Filtro Is Nothing Then Return True
        If c.Filtro = "" Then Return True
        If filename.ToUpper Like c.Filtro.ToUpper Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' FileMode.Create truncates any existing file, so each start begins with an empty one in the
    ''' temporary folder.
    ''' </summary>
    Private Sub CreateFile()
        Dim fs As FileStream
        fs = New FileStream(_filename, FileMode.Create, FileAccess.Write, FileShare.Read)
        fs.Close()
    End Sub

    ''' <summary>
    ''' Returns True only when every loaded connection's SqlPassword passes mdlCrypt.IsCrypted. A
    ''' load exception that leaves _connessioni Nothing is rethrown with the file name added.
    ''' </summary>
    Private Function CaricaAnagraficaConnessioni() As Boolean
        Dim db As New DALConnessioni
        Try
            ' Connections are looked up later by rule code with
            ' _connessioni.Item(Regola.Connessione) in both handling paths.
            _connessioni = db.Load()
            For Each c As Connessione In _connessioni
                If Not mdlCrypt.IsCrypted(c.SqlPassword) Then
                    Me.bolLoadingXML = True
                    'scrivo la traccia di log
                    writeLogInterceptor("Errore lettura file Connessione (Connessioni.xml) - SqlPassword non criptata.")
                    Return False
                End If
            Next
            Me.bolLoadingXML = False
            Return True
        Catch ex As Exception
            If _connessioni Is Nothing Then
                Me.bolLoadingXML = True
                CaricaAnagraficaConnessioni = False
                Throw New Exception("Errore lettura file Connessione (Connessioni.xml) - " & ex.Message)
            End If
        End Try
    End Function

    ''' <summary>
    ''' On success it clears the XML error flag and prefixes _filename with the temporary folder. If
    ''' the temporary folder is empty, Path.Combine leaves the bare name.
    ''' </summary>
    Private Function CaricaConfigurazione() As Boolean
        Dim db As New DALConfigurazione
        Try
            _configurazione = db.Load()
            Me.bolLoadingXML = False
            _filename = Path.Combine(_configurazione.PercorsoTemporaneo, _filename)
            Return True
        Catch ex As Exception
            If _configurazione Is Nothing Then
                Me.bolLoadingXML = True
                CaricaConfigurazione = False
                Throw New Exception("Errore lettura file Configurazione (InterceptorConfig.xml) - " & ex.Message)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Bundles a path and its rule into one object for the overloads that take a single Object or a
    ''' single argument.
    ''' </summary>
    Private Class ClassControlloreEPercrorso
        Private _controllore As Controllore
        Private _percorso As String
        Public Sub New(ByVal Percorso As String, ByVal Controllore As Controllore)
            _controllore = Controllore
            _percorso = Percorso
        End Sub
        Public Property Controllore() As Controllore
            Get
                Return _controllore
            End Get
            Set(ByVal Value As Controllore)
                _controllore = Value
            End Set
        End Property
        Public Property Percorso() As String
            Get
                Return _percorso
            End Get
            Set(ByVal Value As String)
                _percorso = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Reads the header, which is every line up to and including the first line containing
    ''' "&lt;/VoceDaGestire&gt;", deserializes it, and rewrites the file with only the lines after
    ''' it. Empty header fields are then filled first from the rule's connection and then from its
    ''' properties, so the precedence is header, then connection, then rule property. For example,
    ''' with no header Server, connection server A and property SERVER B, the result is A. It
    ''' returns Nothing, after raising an information event, when the file cannot be opened, has no
    ''' closing tag or holds invalid XML.
    ''' </summary>
    Private Function RecuperaInfoDaIntestazione(ByVal nomefile As String, ByRef Regola As Controllore, ByVal momento As DateTime, ByVal fullpath As String) As VoceDaGestire
        Dim sbi As System.Text.StringBuilder = New System.Text.StringBuilder
        Dim sbr As System.Text.StringBuilder = New System.Text.StringBuilder
        Dim line As String
        Dim flag1 As Boolean = False
        Dim sr As StreamReader = Nothing
        Dim bolOpenFile As Boolean
        Try
            Try
                Dim strMEssageErr As String = ""
                Dim startTime As Double = 0 'Dichiariamo una variabile per eseguire il wait per il tempo limite
                Dim currentTime As Double = 0 'Dichiariamo una variabile per eseguire il wait per il tempo limite
                ' DateAndTime.Timer gives seconds since midnight. The open is retried at once,
                ' with no pause, until 300 seconds have passed since the first attempt, and only
                ' the first error message is kept for the report.
                startTime = DateAndTime.Timer
                Do 'Ciclo per verificare che il file e pronto per essere caricato
                    Try
                        bolOpenFile = False
                        sr = New StreamReader(nomefile) 'Istanzio oggetto di lettura di file
                    Catch exIO As IOException
                        currentTime = DateAndTime.Timer
                        If currentTime - startTime < 300 Then 'Setto il limite di attesa a 300 Secondi
                            If strMEssageErr = "" Then
                                strMEssageErr = "Errore in recupero informazioni da intestazione: " & exIO.Message & ". File: " & nomefile
                            End If
                            bolOpenFile = True
                        Else
                            Exit Do
                        End If
                    Catch ex As Exception
                        currentTime = DateAndTime.Timer
                        If currentTime - startTime < 300 Then 'Setto il limite di attesa a 300 Secondi
                            If strMEssageErr = "" Then
                                strMEssageErr = "Errore in recupero informazioni da intestazione: " & ex.Message & ". File: " & nomefile
                            End If
                            bolOpenFile = True
                        Else
                            Exit Do
                        End If
                    End Try
                Loop While bolOpenFile = True
                ' The reader is still Nothing only when the 300-second window ran out without a
                ' successful open.
                If sr Is Nothing Then
                    Me.AlzaEventoInformazione(New InformazioneEventArgs(strMEssageErr))
                    Return Nothing
                End If
                ' Any text after the closing tag on that same line stays in the header and is
                ' dropped from the data written back.
                Do
                    line = sr.ReadLine
                    If Not line Is Nothing Then
                        sbi.AppendLine(line)
                        flag1 = line.Contains("</VoceDaGestire>")
                    End If
                Loop Until (line Is Nothing) Or flag1
                If Not (line Is Nothing) Then
                    sbr.Append(sr.ReadToEnd)
                End If
            Catch
            End Try
        Finally
            If Not (sr Is Nothing) Then
                sr.Close()
                sr.Dispose()
            End If
            sr = Nothing
        End Try
        If Not flag1 Then
            Me.AlzaEventoInformazione(New InformazioneEventArgs("Intestazione non presente. File: " & nomefile))
            Return Nothing
        End If
        'legge il contenuto dell'intestazione recuperato nla risultato dell'input
        Dim risultato As VoceDaGestire
        Try
            risultato = CaricaVdgDaXml(sbi.ToString)
        Catch ex As Exception
            Me.AlzaEventoInformazione(New InformazioneEventArgs("Intestazione non valida: " & ex.Message & ". File: " & nomefile))
            Return Nothing
        End Try
        ' Overwrites the moved file with only the data that followed the header, so downstream
        ' processing never sees the XML block.
        Using sSW As New System.IO.StreamWriter(nomefile)
            sSW.Write(sbr.ToString)
            sSW.Close()
            sSW.Dispose()
        End Using
        'recupera le info della connessione e le sposta in risultato
        If Not (Regola.Connessione = "") Then
            If (risultato.Server = "") Then risultato.Server = _connessioni.Item(Regola.Connessione).Server
            If (risultato.NomeDB = "") Then risultato.NomeDB = _connessioni.Item(Regola.Connessione).NomeDb
            If (risultato.SQLUser = "") Then risultato.SQLUser = _connessioni.Item(Regola.Connessione).UtenteSql
            If (risultato.SQLUserPwd = "") Then risultato.SQLUserPwd = _connessioni.Item(Regola.Connessione).SqlPassword
        End If
        'completa le informazioni personalizzate
        risultato.DescrizioneRegola = Regola.Descrizione
        ' DITTA treats 0 as unset and other fields treat "" as unset. CInt on a non-numeric DITTA
        ' value throws, and nothing in this method catches it. Codes outside the known list are
        ' appended unless the header's list already contains that code.
        For Each p As SolraDex.Interceptor.PropertyCodes.Proprieta In Regola.ProprietaTecniche
            Select Case p.Codice
                Case "DITTA"
                    If (risultato.CodiceDitta = 0) Then risultato.CodiceDitta = CInt(p.Valore)
                Case "GRUPPO"
                    If (risultato.Gruppo = "") Then risultato.Gruppo = p.Valore
                Case "UTENTE"
                    If (risultato.Utente = "") Then risultato.Utente = p.Valore
                Case "PASSWORDUTENTE"
                    If (risultato.PasswordUtente = "") Then risultato.PasswordUtente = p.Valore
                Case "SERVER"
                    If (risultato.Server = "") Then risultato.Server = p.Valore
                Case "NOMEDB"
                    If (risultato.NomeDB = "") Then risultato.NomeDB = p.Valore
                Case "SQLUSER"
                    If (risultato.SQLUser = "") Then risultato.SQLUser = p.Valore
                Case "SQLUSERPWD"
                    If (risultato.SQLUserPwd = "") Then risultato.SQLUserPwd = p.Valore
                Case Else
                    If Not risultato.ProprietaTecniche.Contains(p.Codice) Then
                        risultato.ProprietaTecniche.Add(New Proprieta(p.Codice, p.Valore))
                    End If
            End Select
        Next
        For Each p As SolraDex.Interceptor.PropertyCodes.Proprieta In Regola.ProprietaTipoControllo
            If Not risultato.ProprietaTipoControllo.Contains(p.Codice) Then
                risultato.ProprietaTipoControllo.Add(New Proprieta(p.Codice, p.Valore))
            End If
        Next
        'recupera le info del file
        risultato.Momento = momento
        risultato.NomePC = Environment.MachineName
        risultato.NomeFile = nomefile
        risultato.PercorsoCompleto = fullpath
        If risultato.Trattamento Is Nothing Then
            ' A rule with no header treatment takes the rule's Trattamento as an integer string,
            ' for example "2".
            risultato.Trattamento = CStr(CInt(Regola.Trattamento))
            If risultato.Trattamento Is Nothing Then risultato.Trattamento = CStr(0)
        End If
        ' A date whose year is 1 or less is the default DateTime, so it counts as unset and the
        ' rule's date is used.
        If risultato.DataPianificata.Year <= 1 Then risultato.DataPianificata = Regola.DataPianificata
        If risultato.MinutoPianificato Is Nothing Then risultato.MinutoPianificato = CStr(Regola.MinutoPianificato)
        If risultato.OraPianificata Is Nothing Then risultato.OraPianificata = CStr(Regola.OraPianificata)
        Return risultato
    End Function

    ''' <summary>
    ''' Takes an untyped argument, as callbacks taking Object need. Anything that is not a
    ''' ClassControlloreEPercrorso is reported without a log line and ignored.
    ''' </summary>
    Private Sub GestisciIlFileConIntestazione(ByVal obj As Object)
        Dim controlAndPath As ClassControlloreEPercrorso = TryCast(obj, ClassControlloreEPercrorso)
        If controlAndPath Is Nothing Then
            RaiseEvent NotificaInformazione(Me, New InformazioneEventArgs("Errore in getione file con intestazione"))
            Exit Sub
        End If
        GestisciIlFileConIntestazione(controlAndPath.Percorso, controlAndPath.Controllore)
    End Sub
    Private Sub GestisciIlFileConIntestazione(ByRef controlAndPath As ClassControlloreEPercrorso)
        GestisciIlFileConIntestazione(controlAndPath.Percorso, controlAndPath.Controllore)
    End Sub
    ''' <summary>
    ''' The destination name keeps the base name and extension around a timestamp. "ordini.csv"
    ''' becomes "ordini " followed by the yyyyMMdd HHmmss ffff stamp and ".csv". A clash adds
    ''' "_001", "_002" and so on after the extension, stopping at the first free name. The move is
    ''' retried for up to 300 s while the source still exists, and the header is then read from the
    ''' moved copy.
    ''' </summary>
    Private Sub GestisciIlFileConIntestazione(ByVal fullpath As String, ByRef controllo As Controllore)
        Dim finfo As New System.IO.FileInfo(fullpath)
        Dim now As DateTime = DateAndTime.Now
        Dim filenameDest As String
        Dim base As String = finfo.Name
        Dim ext As String = finfo.Extension
        If (ext.Length = 0) Then
            filenameDest = base + " " + now.ToString("yyyyMMdd HHmmss ffff")
        Else
            filenameDest = base.Substring(0, base.Length - ext.Length) + " " + now.ToString("yyyyMMdd HHmmss ffff") + ext
        End If
        filenameDest = System.IO.Path.Combine(_configurazione.PercorsoDestinazione, filenameDest)
        If System.IO.File.Exists(filenameDest) Then
            Dim parmfile As String = filenameDest + "_001"
            Dim irec As Long = 1
            Do While System.IO.File.Exists(parmfile)
                irec += 1
                parmfile = filenameDest + "_" + Format(irec, "000")
            Loop
            filenameDest = parmfile
        End If
        Dim bolsecondtenta As Boolean
        Dim currentTime As Double = 0
        Dim startTime As Double = 0
        startTime = DateAndTime.Timer
        Dim strMEssageErr As String = ""
        Do
            Try
                bolsecondtenta = False
                ' The suffix search normally leaves no file at the target, but one created in
                ' between is deleted so the move can proceed.
                If System.IO.File.Exists(filenameDest) Then System.IO.File.Delete(filenameDest)
                System.IO.File.Move(fullpath, filenameDest)
            Catch exIO As IOException
                currentTime = DateAndTime.Timer
                If currentTime - startTime < 300 Then 'Setto il limite di attesa a 300 Secondi
                    If strMEssageErr = "" Then
                        strMEssageErr = "Errore in gestiione file con intestazione: " & exIO.Message & " in spostamento file " & "da " & fullpath & " a " & filenameDest
                    End If
                    bolsecondtenta = True
                Else
                    Exit Do
                End If
            Catch ex As Exception
                currentTime = DateAndTime.Timer
                If currentTime - startTime < 300 Then 'Setto il limite di attesa a 300 Secondi 
                    If strMEssageErr = "" Then
                        strMEssageErr = "Errore in gestiione file con intestazione: " & ex.Message & " in spostamento file " & "da " & fullpath & " a " & filenameDest
                    End If
                    bolsecondtenta = True
                Else
                    Exit Do
                End If
            End Try
            'Se il file originario è ancora presente....ripeti il ciclo....
            If System.IO.File.Exists(fullpath) Then
                bolsecondtenta = True
            End If
        Loop While bolsecondtenta = True
        ' The source still exists only when the time ran out. The first error seen is reported,
        ' and the file stays in the origin for the next rescan.
        If System.IO.File.Exists(fullpath) Then
            Me.AlzaEventoInformazione(New InformazioneEventArgs(strMEssageErr))
            Exit Sub
        End If

        ' The original origin path goes along as PercorsoCompleto, because the file has already
        ' left it.
        Dim rec As VoceDaGestire = RecuperaInfoDaIntestazione(filenameDest, controllo, now, fullpath)
        If Not rec Is Nothing Then
            'inserisce la singola voce da gestire
            Me.InserisciNuovaVoceDaGestire(True, rec)
        End If

    End Sub

    ''' <summary>
    ''' Uses the same time-stamped naming and "_NNN" clash suffix as the header path, with a
    ''' 30-second window. When that time runs out, the method returns at once without raising the
    ''' collected message. After the move, the rule's connection code, property lists, treatment and
    ''' schedule are passed unchanged to the insert.
    ''' </summary>
    Private Sub GestisciIlFileSenzaIntestazione(ByVal fullpath As String, ByRef controllo As Controllore)
        'ricava le informazioni del file
        Dim finfo As New System.IO.FileInfo(fullpath)
        Dim now As DateTime = DateAndTime.Now
        Dim filenameDest As String
        Dim base As String = finfo.Name
        Dim ext As String = finfo.Extension
        If (ext.Length = 0) Then
            filenameDest = base + " " + now.ToString("yyyyMMdd HHmmss ffff")
        Else
            filenameDest = base.Substring(0, base.Length - ext.Length) + " " + now.ToString("yyyyMMdd HHmmss ffff") + ext
        End If
        filenameDest = System.IO.Path.Combine(_configurazione.PercorsoDestinazione, filenameDest)
        If System.IO.File.Exists(filenameDest) Then
            Dim parmfile As String = filenameDest + "_001"
            Dim irec As Long = 1
            Do While System.IO.File.Exists(parmfile)
                irec += 1
                parmfile = filenameDest + "_" + Format(irec, "000")
            Loop
            filenameDest = parmfile
        End If
        'effettua lo spostamente del file dalla directory dell'intercettore alla directory di destinazione
        Dim bolsecondtenta As Boolean
        Dim currentTime As Double = 0
        Dim startTime As Double = 0
        startTime = DateAndTime.Timer
        Dim strMEssageErr As String = ""
        Do
            Try
                bolsecondtenta = False
                If System.IO.File.Exists(filenameDest) Then System.IO.File.Delete(filenameDest)
                System.IO.File.Move(fullpath, filenameDest)
            Catch exIO As IOException
                currentTime = DateAndTime.Timer
                If currentTime - startTime < 30 Then 'Setto il limite di attesa a 30 Secondi
                    If strMEssageErr = "" Then
                        strMEssageErr = "Errore in gestiione file senza intestazione: " & exIO.Message & " in spostamento file " & "da " & fullpath & " a " & filenameDest
                    End If
                    bolsecondtenta = True
                Else
                    Exit Sub
                End If
            Catch ex As Exception
                currentTime = DateAndTime.Timer
                If currentTime - startTime < 30 Then 'Setto il limite di attesa a 30 Secondi 
                    If strMEssageErr = "" Then
                        strMEssageErr = "Errore in gestiione file senza intestazione: " & ex.Message & " in spostamento file " & "da " & fullpath & " a " & filenameDest
                    End If
                    bolsecondtenta = True
                Else
                    Exit Sub
                End If
            End Try
            'Se il file originario è ancora presente....ripeti il ciclo....
            If System.IO.File.Exists(fullpath) Then
                bolsecondtenta = True
            End If
        Loop While bolsecondtenta = True
        If System.IO.File.Exists(fullpath) Then
            Me.AlzaEventoInformazione(New InformazioneEventArgs(strMEssageErr))
            Exit Sub
        End If

        'recupera le info della connessione
        Dim con As Connessione = Nothing
        If Not (controllo.Connessione = "") Then
            con = _connessioni.Item(controllo.Connessione)
        End If
        'inserisce la singola voce da gestire
        Me.InserisciNuovaVoceDaGestire(True, fullpath, filenameDest, now, controllo.Connessione, controllo.ProprietaTecniche, controllo.ProprietaTipoControllo, controllo.Descrizione, CInt(controllo.Trattamento), controllo.DataPianificata, controllo.OraPianificata, controllo.MinutoPianificato)
    End Sub

    ''' <summary>
    ''' Object-typed entry point matching the one for files with a header. A wrong argument type is
    ''' reported and ignored.
    ''' </summary>
    Private Sub GestisciIlFileSenzaIntestazione(ByVal obj As Object)
        Dim controlAndPath As ClassControlloreEPercrorso = TryCast(obj, ClassControlloreEPercrorso)
        If controlAndPath Is Nothing Then
            RaiseEvent NotificaInformazione(Me, New InformazioneEventArgs("Errore in getione file senza intestazione"))
            Exit Sub
        End If
        GestisciIlFileSenzaIntestazione(controlAndPath.Percorso, controlAndPath.Controllore)
    End Sub
    Private Sub GestisciIlFileSenzaIntestazione(ByRef controlAndPath As ClassControlloreEPercrorso)
        GestisciIlFileSenzaIntestazione(controlAndPath.Percorso, controlAndPath.Controllore)
    End Sub

    ''' <summary>
    ''' The timestamp is appended after the full name, extension included, so "a.zip" becomes "a.zip
    ''' " plus the stamp. A clash is reported and the file stays in the origin. The move is neither
    ''' retried nor caught here, and no database entry is made.
    ''' </summary>
    Private Sub GestisciIlFileCompresso(ByVal fullpath As String)
        Dim finfo As New System.IO.FileInfo(fullpath)
        Dim now As DateTime = DateAndTime.Now
        Dim filenameDest As String = finfo.Name & " " & now.ToString("yyyyMMdd HHmmss ffff")
        filenameDest = System.IO.Path.Combine(_configurazione.PercorsoDestinazione, filenameDest)
        If System.IO.File.Exists(filenameDest) Then
            Me.AlzaEventoInformazione(New InformazioneEventArgs("File " & filenameDest & " già esistente!"))
            Exit Sub
        End If
        'sposta il file dalla directory dell'intercettore
        'alla directory di destinazione
        System.IO.File.Move(fullpath, filenameDest)
    End Sub

#End Region

#Region "Funzioni di verifica iniziale"

    ''' <summary>
    ''' Collects every file in the tree, sorts them oldest first with
    ''' CompareFileInfoLastAccessTimeUtc, and replays each as a Created event. It runs at start and
    ''' on each 30-second tick, so files the watcher missed are still handled, in arrival order.
    ''' </summary>
    Private Sub VerificaIniziale(ByVal percorso As String)
        Dim appoggio As New List(Of IO.FileInfo)
        Dim dirinfo As New System.IO.DirectoryInfo(percorso)
        Dim dirininfo As System.IO.DirectoryInfo
        Dim fileininfo As System.IO.FileInfo

        For Each dirininfo In dirinfo.GetDirectories
            VerificaIniziale(dirininfo.FullName, appoggio)
        Next
        For Each fileininfo In dirinfo.GetFiles
            appoggio.Add(fileininfo)
        Next

        appoggio.Sort(New CompareFileInfoLastAccessTimeUtc)

        For Each fInfo As System.IO.FileInfo In appoggio
            Dim fsea As New System.IO.FileSystemEventArgs(IO.WatcherChangeTypes.Created, fInfo.Directory.FullName, fInfo.Name)
            Me.OnCreated(Me, fsea)
        Next


    End Sub
    ''' <summary>
    ''' Recursive helper that adds each file of percorso and of all its subfolders to FileInfos,
    ''' subfolders first.
    ''' </summary>
    Private Sub VerificaIniziale(ByVal percorso As String, ByRef FileInfos As List(Of IO.FileInfo))
        Dim dirinfo As New System.IO.DirectoryInfo(percorso)
        Dim dirininfo As System.IO.DirectoryInfo
        Dim fileininfo As System.IO.FileInfo
        For Each dirininfo In dirinfo.GetDirectories
            VerificaIniziale(dirininfo.FullName, FileInfos)
        Next
        For Each fileininfo In dirinfo.GetFiles
            FileInfos.Add(fileininfo)
        Next
    End Sub

    ''' <summary>
    ''' Only top-level *.xml files are considered. A file that fails to deserialize is skipped
    ''' silently and stays where it is. Each readable one is queued under its NomeFile plus ".xml",
    ''' the same key a failed insert would have used.
    ''' </summary>
    Private Sub VerificaInizialeFileTemporanei(ByVal percorso As String)
        Dim dirinfo As New System.IO.DirectoryInfo(percorso)
        Dim appoggio As New List(Of IO.FileInfo)
        Dim fileininfo As System.IO.FileInfo
        For Each fileininfo In dirinfo.GetFiles("*.xml")
            appoggio.Add(fileininfo)
        Next
        appoggio.Sort(New CompareFileInfoLastAccessTimeUtc)
        For Each finfo As System.IO.FileInfo In appoggio
            Dim rec As VoceDaGestire = Nothing
            Try
                rec = CaricaVdgDaFileXml(finfo.FullName)
            Catch
            End Try
            If Not (rec Is Nothing) Then
                AlzaEventoFileTemporaneoRecuperato(New FileTemporaneoRecuperatoEventArgs(rec, finfo.FullName))
                AggiungiVoceDaInserire(rec.NomeFile & ".xml")
            End If
        Next
        ElaboraVociDaInserireTemporanee()
    End Sub

#End Region

#Region "Inserimento voci da gestire"

    ''' <summary>
    ''' On every path it returns True only after the stored procedure has run. A database in
    ''' upgrade, a connection failure or a procedure error is reported, returns False and queues the
    ''' XML for the timer. With SaveXml False, as on a retry, the existing XML is reused and not
    ''' rewritten.
    ''' </summary>
    Private Function InserisciNuovaVoceDaGestire(ByVal SaveXml As Boolean, ByVal vdg As VoceDaGestire) As Boolean
        Dim filenamexml As String = vdg.NomeFile & ".xml"
        Dim bolOkStatXml As Boolean = False
        'crea il file XML temporaneo
        If SaveXml Then
            SalvaVdgSuXml(filenamexml, vdg)
        End If

        Dim SQLUserPwd As String
        Try
            ' Passwords that mdlCrypt.IsCrypted recognises are decrypted first. Any other value is
            ' used as given.
            If mdlCrypt.IsCrypted(vdg.SQLUserPwd) Then
                SQLUserPwd = mdlCrypt.DecryptData(mdlCrypt.RecuperaPassword(vdg.SQLUserPwd), "<CHIAVE_CRYPTING>")
            Else
                SQLUserPwd = vdg.SQLUserPwd
            End If
            Dim connectionstring As String = _
                "Data Source=" & vdg.Server & ";" & _
                "Initial Catalog=" & vdg.NomeDB & ";" & _
                "Persist Security Info=True;" & _
                "User ID=" & vdg.SQLUser & ";" & _
                "pwd=" & SQLUserPwd
            Dim db As New SQLhelper(connectionstring)

            ' Set the DbHelper's property
            DbHelper.ConnectionString = connectionstring

            ' A true result from dbo.FNFW_INUPGRADE aborts the insert through the Catch below, so
            ' the item is queued and retried while the upgrade lasts.
            Dim unfreezing As Boolean = CBool(DbHelper.ExecuteScalar(CommandType.Text, "SELECT dbo.FNFW_INUPGRADE() AS UPDATING"))
            If unfreezing Then
                Throw New Exception("Database in aggiornamento.")
            End If


            Dim cmd As SqlCommand = db.GetStoredProcCommand("SPIE_INTERCEPTOR_INSERT")
            db.AddInParameter(cmd, "DITTA", SqlDbType.Decimal, vdg.CodiceDitta)
            ' A default Momento, with year 1, is sent as NULL and not as the minimum date.
            If vdg.Momento.Year < 2 Then
                db.AddInParameter(cmd, "DATA", SqlDbType.DateTime, DBNull.Value)
            Else
                db.AddInParameter(cmd, "DATA", SqlDbType.DateTime, vdg.Momento)
            End If
            db.AddInParameter(cmd, "GRUPPO", SqlDbType.Char, vdg.Gruppo)
            db.AddInParameter(cmd, "UTENTE", SqlDbType.Char, vdg.Utente)
            db.AddInParameter(cmd, "FILEORIGINE", SqlDbType.VarChar, vdg.PercorsoCompleto)
            db.AddInParameter(cmd, "FILE", SqlDbType.VarChar, filenamexml)
            db.AddInParameter(cmd, "INFO", SqlDbType.Text, "")
            db.AddInParameter(cmd, "MACCHINA", SqlDbType.VarChar, vdg.NomePC)
            db.AddInParameter(cmd, "NOTE", SqlDbType.Text, Nothing)
            db.AddInParameter(cmd, "TIPOGESTIONE", SqlDbType.Decimal, vdg.Trattamento)
            db.AddInParameter(cmd, "PROVENIENZA", SqlDbType.VarChar, vdg.DescrizioneRegola)
            If vdg.DataPianificata.Year < 2 Then
                db.AddInParameter(cmd, "DATAPIANIFICATA", SqlDbType.DateTime, DBNull.Value)
            Else
                db.AddInParameter(cmd, "DATAPIANIFICATA", SqlDbType.DateTime, vdg.DataPianificata)
            End If
            db.AddInParameter(cmd, "ORAPIANIFICATA", SqlDbType.Decimal, vdg.OraPianificata)
            db.AddInParameter(cmd, "MINUTOPIANIFICATO", SqlDbType.Decimal, vdg.MinutoPianificato)
            ' The first column returned by the procedure is stored in IdInserted, and CInt throws
            ' if it is not numeric, which sends the item to the retry queue.
            vdg.IdInserted = CInt(db.ExecuteScalar(cmd))
            Return True
        Catch ex As Exception
            InserisciNuovaVoceDaGestire = False
            ' This raises the event directly and not through AlzaEventoInformazione, so the
            ' failure is not written to the log file.
            RaiseEvent NotificaInformazione(Me, New InformazioneEventArgs("Errore in inserimento record nella base dati " & ex.Message))
            ' On a retry the key is already queued, so this call changes nothing and the timer's
            ' loop over the keys can continue.
            AggiungiVoceDaInserire(filenamexml)
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Builds the item from the connection first and then lets the technical properties override
    ''' its fields. Here a SERVER property beats the connection's server, unlike the header path,
    ''' where the connection wins. Both property lists are stored whole on the item.
    ''' </summary>
    Private Function InserisciNuovaVoceDaGestire(ByVal SaveXml As Boolean, ByVal fullpath As String, ByVal nomefile As String, ByVal momento As DateTime, ByVal CodiceConnessione As String, ByRef propTecniche As ElencoProprieta, ByRef PropStrutturaFile As ElencoProprieta, ByVal DescrizioneRegola As String, Optional ByVal Trattamento As Integer = 0, Optional ByVal DataPianificata As DateTime = Nothing, Optional ByVal OraPianificata As Integer = 0, Optional ByVal MinutoPianificato As Integer = 0) As Boolean

        Dim filenamexml As String = nomefile & ".xml"
        Dim vdg As New VoceDaGestire

        'controlla la connessione
        If Not (CodiceConnessione = "") Then
            Dim con As Connessione = Nothing
            con = _connessioni.Item(CodiceConnessione)
            vdg.InfoConnessione = con
            vdg.Server = vdg.InfoConnessione.Server
            vdg.NomeDB = vdg.InfoConnessione.NomeDb
            vdg.SQLUser = vdg.InfoConnessione.UtenteSql
            vdg.SQLUserPwd = vdg.InfoConnessione.SqlPassword
        End If
        vdg.DescrizioneRegola = DescrizioneRegola
        'recupera le informazioni nella sezione delle proprietà tecniche
        For Each p As SolraDex.Interceptor.PropertyCodes.Proprieta In propTecniche
            Select Case p.Codice
                Case "DITTA"
                    vdg.CodiceDitta = CInt(p.Valore)
                Case "GRUPPO"
                    vdg.Gruppo = p.Valore
                Case "UTENTE"
                    vdg.Utente = p.Valore
                Case "PASSWORDUTENTE"
                    vdg.PasswordUtente = p.Valore
                Case "SERVER"
                    vdg.Server = p.Valore
                Case "NOMEDB"
                    vdg.NomeDB = p.Valore
                Case "SQLUSER"
                    vdg.SQLUser = p.Valore
                Case "SQLUSERPWD"
                    vdg.SQLUserPwd = p.Valore
            End Select
        Next
        'recupera le altre informazioni
        vdg.Momento = momento
        vdg.NomePC = System.Environment.MachineName
        vdg.ProprietaTecniche = propTecniche
        vdg.ProprietaTipoControllo = PropStrutturaFile
        vdg.NomeFile = nomefile
        vdg.PercorsoCompleto = fullpath
        vdg.Trattamento = CStr(Trattamento)
        vdg.DataPianificata = DataPianificata
        vdg.MinutoPianificato = CStr(MinutoPianificato)
        vdg.OraPianificata = CStr(OraPianificata)

        Return Me.InserisciNuovaVoceDaGestire(SaveXml, vdg)

    End Function

    ''' <summary>
    ''' Overwrites any existing file at nomefilexml with the serialized item.
    ''' </summary>
    Private Sub SalvaVdgSuXml(ByVal nomefilexml As String, ByVal vdg As VoceDaGestire)
        Dim serializer As New System.Xml.Serialization.XmlSerializer(GetType(VoceDaGestire))
        Dim writer As New System.IO.StreamWriter(nomefilexml)
        serializer.Serialize(writer, vdg)
        writer.Close()
        writer.Dispose()
    End Sub

    Private Function CaricaVdgDaFileXml(ByVal nomefilexml As String) As VoceDaGestire
        Dim serialiser As New System.Xml.Serialization.XmlSerializer(GetType(VoceDaGestire))
        Dim reader As New System.IO.StreamReader(nomefilexml)
        Dim rec As VoceDaGestire = CType(serialiser.Deserialize(reader), VoceDaGestire)
        reader.Dispose()
        Return rec
    End Function
    ''' <summary>
    ''' DTD processing is prohibited and no resolver is set, so a header with a DOCTYPE makes the
    ''' reader throw. The caller then reports it as an invalid header.
    ''' </summary>
    Private Function CaricaVdgDaXml(ByVal xml As String) As VoceDaGestire
        Dim serialiser As New System.Xml.Serialization.XmlSerializer(GetType(VoceDaGestire))
        Dim tr As New System.IO.StringReader(xml)
        Dim settings As New System.Xml.XmlReaderSettings()
        settings.DtdProcessing = System.Xml.DtdProcessing.Prohibit
        settings.XmlResolver = Nothing
        Using xr As System.Xml.XmlReader = System.Xml.XmlReader.Create(tr, settings)
            Return CType(serialiser.Deserialize(xr), VoceDaGestire)
        End Using
    End Function

#End Region

#Region "Elaborazione Voci Temporanee"

    ''' <summary>
    ''' A path already queued is ignored. Otherwise the XML is copied, overwriting, into the
    ''' temporary folder under its own file name, which is where the retry looks for it and where
    ''' VerificaInizialeFileTemporanei finds it after a restart.
    ''' </summary>
    Private Sub AggiungiVoceDaInserire(ByVal nomefilexml As String)
        If Not VociDaInserire.Contains(nomefilexml) Then
            VociDaInserire.Add(nomefilexml, nomefilexml)
            Dim nomefile As String = System.IO.Path.GetFileName(nomefilexml)
            Dim filenamexml As String = System.IO.Path.Combine(_configurazione.PercorsoTemporaneo, nomefile)
            Dim finfo As New System.IO.FileInfo(nomefilexml)
            If finfo.Exists Then
                System.IO.File.Copy(nomefilexml, filenamexml, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' System.Timers raises this on a pool thread. The lock keeps it from overlapping watcher
    ''' events. OnCreated takes the same lock again on this thread, which Monitor allows because it
    ''' is re-entrant.
    ''' </summary>
    Private Sub TimerVociDaInserire_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles TimerVociDaInserire.Elapsed
        SyncLock gestioneFile
        ElaboraVociDaInserireTemporanee()
        VerificaIniziale(_configurazione.PercorsoOrigine)
        End SyncLock
    End Sub

    ''' <summary>
    ''' For each queued key, the XML is looked up in the temporary folder by file name, reloaded and
    ''' inserted without re-saving. On success the temporary copy is deleted. A key whose copy is
    ''' missing or whose insert fails stays queued for the next tick. Keys are removed only after
    ''' the loop, because removing them while enumerating Keys would break the enumeration.
    ''' </summary>
    Private Sub ElaboraVociDaInserireTemporanee()
        If VociDaInserire Is Nothing Then Exit Sub
        If VociDaInserire.Count = 0 Then Exit Sub
        If StoElaborandoVociDaInserireTemporanee Then Exit Sub
        Me.StoElaborandoVociDaInserireTemporanee = True
        Try
            Dim fname As String
            Dim fnamexml As String
            Dim Toremove As New ObjectModel.Collection(Of String)
            For Each nomefilexml As Object In VociDaInserire.Keys
                ' Errors on one entry are swallowed so the remaining entries are still tried.
                Try
                    fname = CStr(nomefilexml)
                    fnamexml = System.IO.Path.Combine(_configurazione.PercorsoTemporaneo, System.IO.Path.GetFileName(fname))
                    Dim finfo As New System.IO.FileInfo(fnamexml)
                    If finfo.Exists Then
                        Dim rec As VoceDaGestire = CaricaVdgDaFileXml(fnamexml)
                        Dim esito As Boolean = InserisciNuovaVoceDaGestire(False, rec)
                        If esito Then
                            System.IO.File.Delete(fnamexml)
                            Toremove.Add(CStr(nomefilexml))
                        End If
                    End If
                    finfo = Nothing
                Catch ex As Exception
                Finally
                End Try
            Next
            For irec As Integer = 0 To Toremove.Count - 1
                VociDaInserire.Remove(Toremove(irec))
            Next
            Toremove.Clear()
        Catch exo As Exception
        Finally
        End Try
        ' The flag is reset outside the Try, so even an error in the whole pass leaves the next
        ' tick free to run.
        Me.StoElaborandoVociDaInserireTemporanee = False
    End Sub

#End Region

#Region "Event Raiser"

    Private Sub AlzaEventoFileIntercettato(ByVal e As FileIntercettatoEventArgs)
        Me.writeLogInterceptor("File intercettato: " & e.NomeFile)
        RaiseEvent NotificaFileIntercettato(Me, e)
    End Sub

    ''' <summary>
    ''' The start message includes the watched folder, so Configurazione must already be loaded when
    ''' this is raised.
    ''' </summary>
    Private Sub AlzaEventoCambioStato(ByVal e As CambioStatoEventArgs)
        Me.writeLogInterceptor("Nuovo Stato: " & e.Stato.ToString)
        If e.Stato = EnumInterceptorState.Avviato Then
            Me.writeLogInterceptor("Percorso controllato: " & Configurazione.PercorsoOrigine)
            Me.writeLogInterceptor("Servizio avviato")
        Else
            Me.writeLogInterceptor("Servizio in pausa")
        End If
        RaiseEvent NotificaCambioStato(Me, e)
    End Sub

    Private Sub AlzaEventoFileTemporaneoRecuperato(ByVal e As FileTemporaneoRecuperatoEventArgs)
        Me.writeLogInterceptor("File temporaneo: " & e.NomeFile)
        RaiseEvent NotificaFileTemporaneoRecuperato(Me, e)
    End Sub

    Private Sub AlzaEventoFileGestito(ByVal e As FileGestitoEventArgs)
        Me.writeLogInterceptor("File gestito.")
        RaiseEvent NotificaFileGestito(Me, e)
    End Sub

    Private Sub AlzaEventoInformazione(ByVal e As InformazioneEventArgs)
        Me.writeLogInterceptor(e.Messaggio)
        RaiseEvent NotificaInformazione(Me, e)
    End Sub

#End Region

#Region "Validazione"

    ''' <summary>
    ''' The origin and destination folders must be set and exist. The temporary folder is optional,
    ''' but if set it must exist. Every PASSWORDUTENTE property of every rule must pass
    ''' mdlCrypt.IsCrypted. The first failure is logged and raised, and start-up stops.
    ''' </summary>
    Private Function ValidaConfigurazione() As Boolean
        If Me.Configurazione.PercorsoOrigine.ToString = "" Then
            Me.AlzaEventoInformazione(New InformazioneEventArgs("Percorso origine non configurato. Impossibile avviare Interceptor"))
            Return False
        End If

        Dim dirInfo As System.IO.DirectoryInfo
        dirInfo = New System.IO.DirectoryInfo(Me.Configurazione.PercorsoOrigine)
        If dirInfo.Exists Then
            dirInfo = Nothing
        Else
            dirInfo = Nothing
            Me.AlzaEventoInformazione(New InformazioneEventArgs("Percorso origine non esistente. Impossibile avviare Interceptor"))
            Return False
        End If

        If Me.Configurazione.PercorsoDestinazione.ToString = "" Then
            Me.AlzaEventoInformazione(New InformazioneEventArgs("Percorso destinazione non configurato. Impossibile avviare Interceptor"))
            Return False
        End If

        dirInfo = New System.IO.DirectoryInfo(Me.Configurazione.PercorsoDestinazione)
        If dirInfo.Exists Then
            dirInfo = Nothing
        Else
            dirInfo = Nothing
            Me.AlzaEventoInformazione(New InformazioneEventArgs("Percorso destinazione non esistente. Impossibile avviare Interceptor"))
            Return False
        End If

        If Me.Configurazione.PercorsoTemporaneo.ToString = "" Then
        Else
            dirInfo = New System.IO.DirectoryInfo(Me.Configurazione.PercorsoTemporaneo)
            If dirInfo.Exists Then
            Else
                Me.AlzaEventoInformazione(New InformazioneEventArgs("Percorso temporaneo non esistente. Impossibile avviare Interceptor"))
                Return False
            End If
        End If

        For Each c As Controllore In Me.Configurazione.ElencoControllori
            For Each p As SolraDex.Interceptor.PropertyCodes.Proprieta In c.ProprietaTecniche
                If p.Codice = "PASSWORDUTENTE" Then
                    If Not mdlCrypt.IsCrypted(p.Valore) Then
                        Me.AlzaEventoInformazione(New InformazioneEventArgs("Password utente non criptata. Impossibile avviare Interceptor"))
                        Return False
                    End If
                End If
            Next
        Next

        Return True

    End Function

#End Region

    ''' <summary>
    ''' Repeats the start-up purge once a day, with the month count read from the configuration at
    ''' each tick.
    ''' </summary>
    Private Sub TimerCancFiles_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles TimerCancFiles.Elapsed
        If _configurazione.EliminaFileObsoleti Then
            'Cancello i file obsoleti
            CancellaFile(Me.Configurazione.PercorsoDestinazione, Me.Configurazione.NumeroMesiEliminazionerecord)
            'Cancello i file di log obsoleti
            Dim bLog = CStr(IIf(Me.Configurazione.PercorsoFileLog <> "", Me.Configurazione.PercorsoFileLog, System.AppDomain.CurrentDomain.BaseDirectory + "Interceptor\Log\"))
            CancellaFile(bLog, Me.Configurazione.NumeroMesiEliminazionerecord)
        End If
    End Sub

    ''' <summary>
    ''' Writes to one file per day, LogInterceptor plus yyyyMMdd plus ".log", in the configured log
    ''' folder or under the application's Interceptor\Log folder, creating the folder when needed.
    ''' It reads Configurazione, so it works only after CaricaConfigurazione has set it.
    ''' </summary>
    Private Sub writeLogInterceptor(ByVal strMessage As String)
        Dim baselog = CStr(IIf(Me.Configurazione.PercorsoFileLog <> "", Me.Configurazione.PercorsoFileLog, System.AppDomain.CurrentDomain.BaseDirectory + "Interceptor\Log\"))
        If Not Directory.Exists(baselog) Then
            My.Computer.FileSystem.CreateDirectory(baselog)
        End If
        Dim strLogFile As String = baselog & "\LogInterceptor" & CDate(Now).Date.ToString("yyyyMMdd") & ".log"
        writeTxtFile(strMessage, strLogFile)
    End Sub

    'Declare a FileStream object
    Dim myFileStream As FileStream
    ' The watchers' threads, the timers' and the host's log at once: one writes at a time.
    Private ReadOnly scritturaLog As New Object
    ''' <summary>
    ''' Each message opens the file in append mode with no sharing, writes one line prefixed with
    ''' the current time, and closes the file. The lock also guards the shared myFileStream field.
    ''' </summary>
    Private Sub writeTxtFile(ByVal strMessage As String, ByVal strLogFile As String)
        SyncLock scritturaLog
        'Open a filestream
        myFileStream = New FileStream(strLogFile, FileMode.Append, FileAccess.Write, FileShare.None)

        'Create a StreamWriter object to write data 
        'to the filestream
        Dim myStreamWriter As New StreamWriter(myFileStream)

        'Log the message
        myStreamWriter.WriteLine(DateTime.Now.ToString() & " - " + strMessage)

        'Close the StreamWriter part of FileStream
        myStreamWriter.Close()

        'Close the FileStream part of FileStream
        myFileStream.Close()
        End SyncLock
    End Sub

#Region " Utenti "

    ''' <summary>
    ''' Orders files by last access time, then last write time, then a culture-sensitive comparison
    ''' of full paths. Two files therefore compare equal only when their paths are equal, and the
    ''' replay order is the same on each run.
    ''' </summary>
    Private Class CompareFileInfoLastAccessTimeUtc
        Implements IComparer(Of FileInfo)
        Public Function Compare(ByVal x As FileInfo, ByVal y As FileInfo) As Integer Implements IComparer(Of FileInfo).Compare
            Dim Result As Integer = Date.Compare(x.LastAccessTimeUtc, y.LastAccessTimeUtc)
            If Result = 0 Then
                Result = Date.Compare(x.LastWriteTimeUtc, y.LastWriteTimeUtc)
                If Result = 0 Then
                    Result = [String].Compare(x.FullName, y.FullName)
                End If
            End If
            Return Result
        End Function
    End Class

#End Region

End Class

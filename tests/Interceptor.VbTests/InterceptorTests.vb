Imports System.Collections.Concurrent
Imports System.Xml.Serialization
Imports SolraDex.Interceptor
Imports Motore = SolraDex.Interceptor.Interceptor
Imports SolraDex.Interceptor.PropertyCodes

Public Class InterceptorTests
    Inherits CartellaDiLavoro

    Private ReadOnly Origine As String = Cartella("in")
    Private ReadOnly Destinazione As String = Cartella("out")
    Private ReadOnly Temporaneo As String = Cartella("tmp")
    Private ReadOnly Informazioni As New ConcurrentQueue(Of String)
    Private ReadOnly Intercettati As New ConcurrentQueue(Of String)

    ' "np:" fails at once here (no named pipes), so the SQL Server insert is tried and refused quickly.
    Private Function Regola(ByVal struttura As EnumStrutturaFile) As Controllore
        Dim c As New Controllore With {.Descrizione = "Ordini", .Percorso = Origine, .Filtro = "*.txt", .StrutturaFile = struttura}
        c.ProprietaTecniche.Add(New Proprieta("DITTA", "7"))
        c.ProprietaTecniche.Add(New Proprieta("SERVER", "np:127.0.0.1"))
        Return c
    End Function

    Private Function Configura(ByVal regola As Controllore) As Configurazione
        Dim conf As New Configurazione With {.PercorsoOrigine = Origine, .PercorsoDestinazione = Destinazione,
                                             .PercorsoTemporaneo = Temporaneo, .PercorsoFileLog = Cartella("log")}
        conf.ElencoControllori.Add(regola)
        ScriviConfigurazione(conf)
        Return conf
    End Function

    Private Function Avvia() As Motore
        Dim engine As New Motore
        AddHandler engine.NotificaInformazione, Sub(s, e) Informazioni.Enqueue(e.Messaggio)
        AddHandler engine.NotificaFileIntercettato, Sub(s, e) Intercettati.Enqueue(e.NomeFile)
        engine.Avvia()
        Return engine
    End Function

    Private Shared Function LeggiVoce(ByVal file As String) As VoceDaGestire
        Using r As New StreamReader(file)
            Return CType(New XmlSerializer(GetType(VoceDaGestire)).Deserialize(r), VoceDaGestire)
        End Using
    End Function

    <Fact>
    Public Sub NuovoFileNellaCartellaControllataVieneSpostatoEAccodatoSeLaBaseDatiRifiuta()
        Configura(Regola(EnumStrutturaFile.SenzaIntestazione))
        Dim engine As Motore = Avvia()
        Try
            Assert.Equal(EnumInterceptorState.Avviato, engine.Stato)
            File.WriteAllText(Path.Combine(Origine, "escluso.csv"), "x")
            File.WriteAllText(Path.Combine(Origine, "ordine.txt"), "riga 1")

            Assert.True(Attendi(Function() Directory.GetFiles(Temporaneo, "*.xml").Length = 1, 20))
        Finally
            engine.Arresta()
        End Try

        Assert.Equal(EnumInterceptorState.Fermo, engine.Stato)
        Assert.Equal({Path.Combine(Origine, "escluso.csv")}, Directory.GetFiles(Origine))
        Assert.Equal({Path.Combine(Origine, "ordine.txt")}, Intercettati.ToArray())
        Dim spostato As String = Directory.GetFiles(Destinazione, "ordine *.txt").Single()
        Assert.Equal("riga 1", File.ReadAllText(spostato))
        Dim voce As VoceDaGestire = LeggiVoce(spostato & ".xml")
        Assert.Equal(7, voce.CodiceDitta)
        Assert.Equal("Ordini", voce.DescrizioneRegola)
        Assert.Equal(Path.Combine(Origine, "ordine.txt"), voce.PercorsoCompleto)
        Assert.Equal(Path.GetFileName(spostato) & ".xml", Path.GetFileName(Directory.GetFiles(Temporaneo, "*.xml").Single()))
        Assert.Contains(Informazioni, Function(m) m.StartsWith("Errore in inserimento record nella base dati"))
    End Sub

    <Fact>
    Public Sub FileArrivatiInsiemeVengonoGestitiTutti()
        Configura(Regola(EnumStrutturaFile.SenzaIntestazione))
        Dim engine As Motore = Avvia()
        Dim nomi As String() = {"ordine1.txt", "ordine2.txt", "ordine3.txt"}
        Try
            Threading.Tasks.Parallel.ForEach(nomi, Sub(n) File.WriteAllText(Path.Combine(Origine, n), n))
            ' Well before the engine's own rescan of the folder (every 30 seconds).
            Assert.True(Attendi(Function() Directory.GetFiles(Temporaneo, "*.xml").Length = 3, 20))
        Finally
            engine.Arresta()
        End Try

        Assert.Empty(Directory.GetFiles(Origine))
        Assert.Equal(nomi, Intercettati.Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
        For Each n As String In nomi
            Dim spostato As String = Directory.GetFiles(Destinazione, Path.GetFileNameWithoutExtension(n) & " *.txt").Single()
            Assert.Equal(n, File.ReadAllText(spostato))
        Next
    End Sub

    ' The engine's own rescan of the folder (its timer's tick, every 30 seconds), raised now.
    Private Shared Sub Scatta(ByVal engine As Motore)
        GetType(Motore).GetMethod("TimerVociDaInserire_Elapsed", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(engine, New Object() {Nothing, Nothing})
    End Sub

    <Fact>
    Public Sub IlControlloPeriodicoRiprovaOgniVoceAccodataMentreNeArrivaUnAltra()
        Configura(Regola(EnumStrutturaFile.SenzaIntestazione))
        For Each n As String In {"a.txt", "b.txt"}
            Using w As New StreamWriter(Path.Combine(Temporaneo, n & ".xml"))
                Call New XmlSerializer(GetType(VoceDaGestire)).Serialize(w, New VoceDaGestire With {.NomeFile = Path.Combine(Destinazione, n), .Server = "np:127.0.0.1", .Trattamento = "0"})
            End Using
        Next
        Dim engine As Motore = Avvia()
        Dim rifiuti As Func(Of Integer) = Function() Informazioni.Where(Function(m) m.StartsWith("Errore in inserimento record nella base dati")).Count()
        Dim nuovo As Boolean = False
        ' A file arrives while the rescan is retrying the queued items.
        AddHandler engine.NotificaInformazione,
            Sub(s, e)
                If nuovo Then Return
                nuovo = True
                File.WriteAllText(Path.Combine(Origine, "ordine.txt"), "riga 1")
                Threading.Thread.Sleep(2000)
            End Sub
        Try
            Assert.Equal(2, rifiuti())
            Scatta(engine)
            ' a, b and the new file: each is tried and refused once.
            Assert.True(Attendi(Function() rifiuti() = 5, 5))
        Finally
            engine.Arresta()
        End Try
    End Sub

    <Fact>
    Public Sub UnFileGiaGestitoDalControlloPeriodicoNonVieneRipresoDalWatcher()
        Configura(Regola(EnumStrutturaFile.SenzaIntestazione))
        Dim engine As Motore = Avvia()
        Dim gestione As Object = GetType(Motore).GetField("gestioneFile", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(engine)
        Try
            ' The watcher's thread waits while the rescan handles the file.
            Threading.Monitor.Enter(gestione)
            Try
                File.WriteAllText(Path.Combine(Origine, "ordine.txt"), "riga 1")
                Threading.Thread.Sleep(1000)
                Scatta(engine)
            Finally
                Threading.Monitor.Exit(gestione)
            End Try
            Assert.False(Attendi(Function() Intercettati.Count > 1, 3))
        Finally
            engine.Arresta()
        End Try

        Assert.Single(Directory.GetFiles(Destinazione, "ordine *.txt"))
    End Sub

    <Fact>
    Public Sub FileConIntestazioneCedeLIntestazioneAllaVoceEConservaIlResto()
        Configura(Regola(EnumStrutturaFile.ConIntestazione))
        File.WriteAllText(Path.Combine(Origine, "import.txt"),
                          "<VoceDaGestire><Utente>mario</Utente><CodiceDitta>0</CodiceDitta></VoceDaGestire>" & vbLf & "dati 1" & vbLf & "dati 2")

        Dim engine As Motore = Avvia()
        engine.Arresta()

        Dim spostato As String = Directory.GetFiles(Destinazione, "import *.txt").Single()
        Assert.Equal("dati 1" & vbLf & "dati 2", File.ReadAllText(spostato))
        Dim voce As VoceDaGestire = LeggiVoce(spostato & ".xml")
        Assert.Equal("mario", voce.Utente)
        Assert.Equal(7, voce.CodiceDitta)
        Assert.Equal("np:127.0.0.1", voce.Server)
    End Sub

    <Fact>
    Public Sub FileConIntestazioneNonValidaRestaIntero()
        Configura(Regola(EnumStrutturaFile.ConIntestazione))
        Dim testo As String = "<VoceDaGestire><Utente>mario</VoceDaGestire>" & vbLf & "dati 1"
        File.WriteAllText(Path.Combine(Origine, "import.txt"), testo)

        Avvia().Arresta()

        Assert.Equal(testo, File.ReadAllText(Directory.GetFiles(Destinazione, "import *.txt").Single()))
        Assert.Contains(Informazioni, Function(m) m.StartsWith("Intestazione non valida"))
    End Sub

    <Fact>
    Public Sub VoceAccodataDaUnIntestazioneVieneInseritaAllAvvio()
        Configura(Regola(EnumStrutturaFile.ConIntestazione))
        Using db As New Wfo.Tests.FakeSqlServer()
            db.Answer("FNFW_INUPGRADE", New Object() {"UPDATING:Int32"}, New Object() {0})
            db.Answer("SPIE_INTERCEPTOR_INSERT", New Object() {"ID:Int32"}, New Object() {41})
            Dim voce As New VoceDaGestire With {.NomeFile = Path.Combine(Destinazione, "import 1.txt"), .Utente = "mario", .CodiceDitta = 3,
                                                .Server = "127.0.0.1," & db.Port, .NomeDB = "DITTA1", .SQLUser = "sa", .Trattamento = "0"}
            Using w As New StreamWriter(Path.Combine(Temporaneo, "import 1.txt.xml"))
                Call New XmlSerializer(GetType(VoceDaGestire)).Serialize(w, voce)
            End Using

            Avvia().Arresta()

            Dim inserita As Wfo.Tests.FakeSqlServer.Statement = db.Executed("SPIE_INTERCEPTOR_INSERT").Single()
            Assert.Equal("mario", CStr(inserita("@UTENTE")).Trim())
            Assert.Equal(3D, CDec(inserita("@DITTA")))
        End Using
        Assert.Empty(Directory.GetFiles(Temporaneo, "*.xml"))
    End Sub

    <Fact>
    Public Sub ThreadCheScrivonoNelLogInsiemeVengonoScrittiTutti()
        Configura(Regola(EnumStrutturaFile.SenzaIntestazione))
        Dim engine As Motore = Avvia()
        engine.Arresta()
        Dim scrivi As Reflection.MethodInfo = GetType(Motore).GetMethod("writeLogInterceptor", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)

        Threading.Tasks.Parallel.For(0, 100, Sub(i) scrivi.Invoke(engine, New Object() {"riga " & i}))

        Assert.Equal(100, File.ReadAllLines(Directory.GetFiles(Cartella("log")).Single()).Count(Function(l) l.Contains(" - riga ")))
    End Sub

    <Fact>
    Public Sub VerificaConfrontaCartellaEFiltroSenzaMaiuscole()
        Dim engine As New Motore
        Dim c As New Controllore With {.Percorso = Origine.ToUpper(), .Filtro = "ORD*.TXT"}
        Assert.True(engine.Verifica(c, Path.Combine(Origine, "ordine.txt")))
        Assert.False(engine.Verifica(c, Path.Combine(Origine, "fattura.txt")))
        Assert.False(engine.Verifica(c, Path.Combine(Destinazione, "ordine.txt")))
        c.Filtro = ""
        Assert.True(engine.Verifica(c, Path.Combine(Origine, "fattura.txt")))
        c.Percorso = Nothing
        Assert.False(engine.Verifica(c, Path.Combine(Origine, "ordine.txt")))
    End Sub

    <Theory>
    <InlineData("origine", "Percorso origine non esistente. Impossibile avviare Interceptor")>
    <InlineData("password", "Password utente non criptata. Impossibile avviare Interceptor")>
    Public Sub ConfigurazioneNonValidaNonAvvia(ByVal difetto As String, ByVal messaggio As String)
        Dim r As Controllore = Regola(EnumStrutturaFile.SenzaIntestazione)
        If difetto = "password" Then r.ProprietaTecniche.Add(New Proprieta("PASSWORDUTENTE", "in chiaro"))
        Dim conf As Configurazione = Configura(r)
        If difetto = "origine" Then
            conf.PercorsoOrigine = Path.Combine(Radice, "manca")
            ScriviConfigurazione(conf)
        End If

        Dim engine As Motore = Avvia()

        Assert.Equal(EnumInterceptorState.Fermo, engine.Stato)
        Assert.Contains(messaggio, Informazioni)
    End Sub

    <Fact>
    Public Sub PrimoAvvioConEliminazioneFileObsoletiSenzaCartellaDiLogAvvia()
        Dim conf As Configurazione = Configura(Regola(EnumStrutturaFile.SenzaIntestazione))
        conf.EliminaFileObsoleti = True
        conf.PercorsoFileLog = Path.Combine(Radice, "log nuovo")
        ScriviConfigurazione(conf)

        Dim engine As Motore = Avvia()
        Try
            Assert.Equal(EnumInterceptorState.Avviato, engine.Stato)
        Finally
            engine.Arresta()
        End Try
    End Sub

    <Fact>
    Public Sub ConnessioneConPasswordInChiaroBloccaLAvvio()
        Configura(Regola(EnumStrutturaFile.SenzaIntestazione))
        Dim elenco As New Connessioni
        elenco.Add(New Connessione With {.Codice = "ERP", .SqlPassword = "in chiaro"})
        Call New DALConnessioni().Save(elenco)

        Dim engine As Motore = Avvia()

        Assert.Equal(EnumInterceptorState.ErroreLetturaXML, engine.Stato)
    End Sub

    <Fact>
    Public Sub SenzaConfigurazioneLAvvioFallisceConIlNomeDelFile()
        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Sub() Call New Motore().Avvia())
        Assert.StartsWith("Errore lettura file Configurazione (InterceptorConfig.xml)", ex.Message)
    End Sub

End Class

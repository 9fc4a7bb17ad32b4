Imports System.IO
Imports SolraDex.Interceptor
Imports SolraDex.Interceptor.PropertyCodes

' Example for part 030: does the host service's part. It writes a configuration with one rule
' (Interceptor\InterceptorConfig.xml in the current folder), starts the Interceptor on a folder,
' drops a file in it and prints the events. The SQL Server insert is tried and fails here, so the
' item is queued in the temporary folder.
Module Program

    Sub Main(ByVal args As String())
        ' The host program runs in its own folder, where Interceptor\ is kept.
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
        Dim radice As String = If(args.Length > 0, args(0), Path.Combine(Path.GetTempPath(), "interceptor-example"))
        Dim origine As String = Path.Combine(radice, "in")
        Dim destinazione As String = Path.Combine(radice, "out")
        Dim temporaneo As String = Path.Combine(radice, "tmp")
        For Each cartella As String In New String() {origine, destinazione, temporaneo}
            Directory.CreateDirectory(cartella)
        Next

        Dim conf As New Configurazione With {.PercorsoOrigine = origine, .PercorsoDestinazione = destinazione,
                                             .PercorsoTemporaneo = temporaneo, .PercorsoFileLog = Path.Combine(radice, "log")}
        Directory.CreateDirectory(conf.PercorsoFileLog)
        Dim regola As New Controllore With {.Descrizione = "Ordini", .Percorso = origine, .Filtro = "*.txt",
                                            .StrutturaFile = EnumStrutturaFile.SenzaIntestazione}
        regola.ProprietaTecniche.Add(New Proprieta("DITTA", "1"))
        regola.ProprietaTecniche.Add(New Proprieta("SERVER", "127.0.0.1,1"))
        conf.ElencoControllori.Add(regola)
        Directory.CreateDirectory("Interceptor")
        Using w As New StreamWriter("Interceptor\InterceptorConfig.xml")
            Dim xs As New Xml.Serialization.XmlSerializer(GetType(Configurazione))
            xs.Serialize(w, conf)
        End Using

        Dim engine As New Interceptor
        AddHandler engine.NotificaCambioStato, Sub(s, e) Console.WriteLine("Stato: " & e.Stato.ToString)
        AddHandler engine.NotificaFileIntercettato, Sub(s, e) Console.WriteLine("Intercettato: " & e.NomeFile)
        AddHandler engine.NotificaInformazione, Sub(s, e) Console.WriteLine("Informazione: " & e.Messaggio)
        engine.Avvia()

        File.WriteAllText(Path.Combine(origine, "ordine.txt"), "riga 1")
        Threading.Thread.Sleep(20000)
        engine.Arresta()

        For Each f As String In Directory.GetFiles(destinazione)
            Console.WriteLine("Destinazione: " & Path.GetFileName(f))
        Next
        For Each f As String In Directory.GetFiles(temporaneo)
            Console.WriteLine("Temporaneo: " & Path.GetFileName(f))
        Next
    End Sub

End Module

Imports System.IO
Imports System.Windows.Forms
Imports SolraDex.Interceptor.PropertyCodes

' Example for part 037: does the monitor program's part (050 opens this form to edit the
' Interceptor configuration). On the first run it writes a sample connection list and
' configuration where the form reads them (Interceptor\ under the current folder).
Module Program

    <STAThread()> _
    Sub Main()
        ' The host program runs in its own folder, where Interceptor\ is kept.
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
        Dim dal As New DALConnessioni
        If dal.Load().Count = 0 Then
            Dim elenco As New Connessioni
            elenco.Add(New Connessione With {.Codice = "ERP", .Descrizione = "Base dati ERP", .Server = "127.0.0.1",
                                             .NomeDb = "ERP", .UtenteSql = "interceptor", .SqlPassword = "segreta"})
            dal.Save(elenco)
        End If
        If Not File.Exists("Interceptor\InterceptorConfig.xml") Then
            Dim radice As String = Path.Combine(Path.GetTempPath(), "interceptor-example")
            Dim conf As New Configurazione With {.PercorsoOrigine = Path.Combine(radice, "in"),
                                                 .PercorsoDestinazione = Path.Combine(radice, "out"),
                                                 .PercorsoTemporaneo = Path.Combine(radice, "tmp")}
            Dim regola As New Controllore With {.Descrizione = "Ordini", .Percorso = conf.PercorsoOrigine, .Filtro = "*.txt",
                                                .StrutturaFile = EnumStrutturaFile.SenzaIntestazione, .Connessione = "ERP",
                                                .DataPianificata = Today}
            regola.ProprietaTecniche.Add(New Proprieta("DITTA", "1"))
            regola.ProprietaTecniche.Add(New Proprieta("TipoElaborazione", "0"))
            conf.ElencoControllori.Add(regola)
            Using w As New StreamWriter("Interceptor\InterceptorConfig.xml")
                Dim xs As New Xml.Serialization.XmlSerializer(GetType(Configurazione))
                xs.Serialize(w, conf)
            End Using
        End If
        Application.EnableVisualStyles()
        Application.Run(New SolraDex.Interceptor.GestioneConfigurazione.frmConfigurazione)
    End Sub

End Module

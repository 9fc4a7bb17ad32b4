Imports System.Windows.Forms
Imports SolraDex.Interceptor.PropertyCodes

' Example for part 032: does the host program's part (the configuration form of 037 opens it) and
' opens the connections editor. On the first run it writes a sample Interceptor\Connessioni.xml
' under the current folder.
Module Program

    <STAThread()> _
    Sub Main()
        ' The host program runs in its own folder, where Interceptor\ is kept.
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
        Dim dal As New DALConnessioni
        If dal.Load().Count = 0 Then
            Dim elenco As New Connessioni
            elenco.Add(New Connessione With {.Codice = "ERP", .Descrizione = "Base dati ERP", .Server = "127.0.0.1",
                                             .NomeDb = "ERP", .UtenteSql = "interceptor"})
            dal.Save(elenco)
        End If
        Application.EnableVisualStyles()
        Application.Run(New SolraDex.Interceptor.GestioneConnessioni.GestioneConnessioni)
    End Sub

End Module

Imports System.Reflection
Imports System.Windows.Forms
Imports SolraDex.Interceptor
Imports SolraDex.Interceptor.GestioneConfigurazione
Imports SolraDex.Interceptor.PropertyCodes
Imports Wfo.Tests

''' <summary>
''' The configuration form (037) without its Load, which Mono's BindingSource chain does not run: its
''' checks before saving, the encryption of the passwords and the lookup of the import/export layouts.
''' </summary>
Public Class ConfigurazioneTests
    Inherits CartellaDiLavoro

    Private Const Membri As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    Private Shared Function Esegui(ByVal f As Object, ByVal nome As String) As Object
        Return f.GetType().GetMethod(nome, Membri).Invoke(f, Nothing)
    End Function

    Private Shared Sub Imposta(ByVal f As Object, ByVal nome As String, ByVal valore As Object)
        f.GetType().GetField(nome, Membri).SetValue(f, valore)
    End Sub

    ''' <summary>Answers each message box with the given button, keeping its text.</summary>
    Private Shared Function Rispondi(ByVal risposta As DialogResult, ByVal testi As List(Of String)) As Timer
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                   If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                                       testi.Add(CStr(f.GetType().GetField("msgbox_text", Membri).GetValue(f)))
                                       f.DialogResult = risposta
                                   End If
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    <Theory>
    <InlineData(DialogResult.No, False)>
    <InlineData(DialogResult.Yes, True)>
    Public Sub UnaCartellaMancanteChiedeConfermaPrimaDiSalvare(ByVal risposta As DialogResult, ByVal esito As Boolean)
        Dim conf As New Configurazione With {.PercorsoOrigine = Cartella("in"), .PercorsoDestinazione = Path.Combine(Radice, "manca"),
                                             .PercorsoTemporaneo = Cartella("tmp")}
        Dim testi As New List(Of String)
        Using f As New frmConfigurazione
            Imposta(f, "conf", conf)
            Using Rispondi(risposta, testi)
                Assert.Equal(esito, CBool(Esegui(f, "ValidaConfigurazione")))
            End Using
            Assert.Equal({"Percorso destinazione non esistente. Sei sicuro di voler confermare la configurazione?"}, testi.ToArray())

            conf.PercorsoDestinazione = Cartella("out")
            testi.Clear()
            Assert.True(CBool(Esegui(f, "ValidaConfigurazione")))
            Assert.Empty(testi)
        End Using
    End Sub

    ''' <summary>Mono has no advapi32 (CryptoAPI): the encryption fails with its error and no password is replaced.</summary>
    <Fact>
    Public Sub SenzaCryptoApiLePasswordNonVengonoSostituite()
        Dim conf As New Configurazione
        Dim regola As New Controllore With {.Descrizione = "Ordini"}
        regola.ProprietaTecniche.Add(New Proprieta("DITTA", "1"))
        regola.ProprietaTecniche.Add(New Proprieta("PASSWORDUTENTE", "segreta"))
        conf.ElencoControllori.Add(regola)
        Dim elenco As New Connessioni
        elenco.Add(New Connessione With {.Codice = "ERP", .SqlPassword = "sapwd"})
        Call New DALConnessioni().Save(elenco)

        Using f As New frmConfigurazione
            Imposta(f, "conf", conf)
            Assert.IsType(Of DllNotFoundException)(Assert.Throws(Of TargetInvocationException)(Sub() Esegui(f, "CryptaPwds")).InnerException)
        End Using
        Assert.Equal("segreta", regola.ProprietaTecniche("PASSWORDUTENTE").Valore)
        Assert.Equal("sapwd", New DALConnessioni().Load()("ERP").SqlPassword)

        ' Already encrypted (three digits a character, as Crypta writes): left as it is.
        Dim cifrata As String = "072101108"
        regola.ProprietaTecniche("PASSWORDUTENTE").Valore = cifrata
        elenco("ERP").SqlPassword = cifrata
        Call New DALConnessioni().Save(elenco)
        Using f As New frmConfigurazione
            Imposta(f, "conf", conf)
            Esegui(f, "CryptaPwds")
        End Using
        Assert.Equal(cifrata, regola.ProprietaTecniche("PASSWORDUTENTE").Valore)
        Assert.Equal(cifrata, New DALConnessioni().Load()("ERP").SqlPassword)
    End Sub

    <Fact>
    Public Sub LaRicercaTracciatiLeggeLaBaseDatiEFiltraPerTipoECodice()
        Using db As New FakeSqlServer()
            db.Answer("IE25_TRACCIATI",
                      New Object() {"IE25_TRACCIATO", "IE25_DESCRIZIONE", "IE21_STRUTTURA:Int32", "IE21_DESCRIZIONE", "IE37_DESCRIZIONE", "IE25_TABELLA", "TIPO"},
                      New Object() {"ORDINI", "Ordini clienti", 1, "Documenti", Nothing, "DO11", "Import"},
                      New Object() {"ORDEXP", "Ordini in uscita", 1, "Documenti", Nothing, "DO11", "Export"},
                      New Object() {"ARTICOLI", "Anagrafica articoli", 2, "Articoli", Nothing, "MG87", "Import"})
            db.Answer("ORDER BY IE21_DESCRIZIONE", New Object() {"IE21_STRUTTURA:Int32", "IE21_DESCRIZIONE"},
                      New Object() {0, ""}, New Object() {2, "Articoli"}, New Object() {1, "Documenti"})

            Using f As New frmLkpTracciato With {.strConn = db.ConnectionString}
                f.Show()
                Application.DoEvents()
                Dim tracciati As BindingSource = CType(f.GetType().GetProperty("TracciatiBindingSource", Membri).GetValue(f), BindingSource)
                Dim codici As Func(Of String()) = Function() tracciati.Cast(Of DataRowView)().Select(Function(r) CStr(r("IE25_TRACCIATO"))).ToArray()

                ' The list opens on the Import layouts, by structure and code.
                Assert.Equal({"ORDINI", "ARTICOLI"}, codici())
                Dim filtroCodice As DataGridView = CType(f.GetType().GetProperty("gridFiltroTracciato", Membri).GetValue(f), DataGridView)
                filtroCodice.Rows(0).Cells("Valore").Value = "ART"
                Assert.Equal({"ARTICOLI"}, codici())
                Dim filtro As DataGridView = CType(f.GetType().GetProperty("gridFiltro", Membri).GetValue(f), DataGridView)
                filtro.Rows(0).Cells("Valore").Value = "Export"
                filtroCodice.Rows(0).Cells("Valore").Value = "ORD"
                Assert.Equal({"ORDEXP"}, codici())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub LaRicercaTracciatiConLaStrutturaVuotaMostraTutteLeStrutture()
        Using db As New FakeSqlServer()
            db.Answer("IE25_TRACCIATI",
                      New Object() {"IE25_TRACCIATO", "IE25_DESCRIZIONE", "IE21_STRUTTURA:Int32", "IE21_DESCRIZIONE", "IE37_DESCRIZIONE", "IE25_TABELLA", "TIPO"},
                      New Object() {"ORDINI", "Ordini clienti", 1, "Documenti", Nothing, "DO11", "Import"},
                      New Object() {"ARTICOLI", "Anagrafica articoli", 2, "Articoli", Nothing, "MG87", "Import"})
            db.Answer("ORDER BY IE21_DESCRIZIONE", New Object() {"IE21_STRUTTURA:Int32", "IE21_DESCRIZIONE"},
                      New Object() {0, ""}, New Object() {2, "Articoli"}, New Object() {1, "Documenti"})

            Using f As New frmLkpTracciato With {.strConn = db.ConnectionString}
                f.Show()
                Application.DoEvents()
                Dim tracciati As BindingSource = CType(f.GetType().GetProperty("TracciatiBindingSource", Membri).GetValue(f), BindingSource)
                Dim codici As Func(Of String()) = Function() tracciati.Cast(Of DataRowView)().Select(Function(r) CStr(r("IE25_TRACCIATO"))).ToArray()
                Dim filtro As DataGridView = CType(f.GetType().GetProperty("gridFiltro", Membri).GetValue(f), DataGridView)
                filtro.Rows(1).Cells("Valore").Value = 1
                Assert.Equal({"ORDINI"}, codici())
                filtro.Rows(1).Cells("Valore").Value = 0
                Assert.Equal({"ORDINI", "ARTICOLI"}, codici())
            End Using
        End Using
    End Sub

End Class

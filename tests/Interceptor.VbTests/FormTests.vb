Imports System.Reflection
Imports System.Windows.Forms
Imports SolraDex.Interceptor.PropertyCodes

Public Class FormTests
    Inherits CartellaDiLavoro

    Private Shared Function Controllo(Of T)(ByVal f As Form, ByVal nome As String) As T
        Return CType(f.GetType().GetProperty(nome, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(f), T)
    End Function

    <Fact>
    Public Sub GestioneConnessioniCaricaModificaESalvaLeConnessioni()
        Dim elenco As New Connessioni
        elenco.Add(New Connessione With {.Codice = "ERP", .Server = "127.0.0.1"})
        Call New DALConnessioni().Save(elenco)

        Using f As New SolraDex.Interceptor.GestioneConnessioni.GestioneConnessioni
            f.Show()
            Application.DoEvents()
            Dim bs As BindingSource = Controllo(Of BindingSource)(f, "ConnessioniBindingSource")
            Assert.Equal(1, bs.Count)
            Dim nuova As Connessione = CType(bs.AddNew(), Connessione)
            nuova.Codice = "CRM"
            nuova.NomeDb = "CRM"
            bs.EndEdit()
            Controllo(Of ToolStripButton)(f, "ConnessioniBindingNavigatorSaveItem").PerformClick()
        End Using

        Dim letto As Connessioni = New DALConnessioni().Load()
        Assert.Equal({"ERP", "CRM"}, letto.Select(Function(c) c.Codice))
        Assert.Equal("CRM", letto("CRM").NomeDb)
    End Sub

    <Fact>
    Public Sub GestioneConnessioniMostraLaConnessioneNeiCampiDiDettaglio()
        Dim elenco As New Connessioni
        elenco.Add(New Connessione With {.Codice = "ERP", .Server = "srv", .NomeDb = "erpdb", .UtenteSql = "sa", .SqlPassword = "pwd", .Descrizione = "Gestionale"})
        Call New DALConnessioni().Save(elenco)

        Using f As New SolraDex.Interceptor.GestioneConnessioni.GestioneConnessioni
            f.Show()
            Application.DoEvents()
            ' What the user sees at the place of each field's bound box.
            Dim mostrati As IEnumerable(Of String) = {"ServerTextBox", "NomeDbTextBox", "UtenteSqlTextBox", "SqlPasswordTextBox", "TextBox1"}.
                Select(Function(nome) Controllo(Of TextBox)(f, nome)).
                Select(Function(box) f.GetChildAtPoint(New Drawing.Point(box.Left + 5, box.Top + 5), GetChildAtPointSkip.Invisible).Text)
            Assert.Equal({"srv", "erpdb", "sa", "pwd", "Gestionale"}, mostrati)
        End Using
    End Sub

    <Fact>
    Public Sub CodiciProprietaCaricaModificaESalvaIlFileIndicato()
        Dim tipi As New TipiProprieta
        tipi.Add(New TipoProprieta With {.Codice = "DITTA", .Descrizione = "Ditta"})
        Dim dal As New DALTipiProprieta("proprietaControllo.xml")
        dal.Save(tipi)

        Using f As New SolraDex.Interceptor.GestioneCodici.CodiciProprieta("proprietaControllo.xml")
            f.Show()
            Application.DoEvents()
            Dim bs As BindingSource = Controllo(Of BindingSource)(f, "CollectionOfProprietàBindingSource")
            Assert.Equal(1, bs.Count)
            CType(bs.Current, TipoProprieta).Descrizione = "Codice ditta"
            Dim nuovo As TipoProprieta = CType(bs.AddNew(), TipoProprieta)
            nuovo.Codice = "LOTTO"
            bs.EndEdit()
            Controllo(Of ToolStripButton)(f, "CollectionOfProprietàBindingNavigatorSaveItem").PerformClick()
        End Using

        Dim letto As TipiProprieta = dal.Load()
        Assert.Equal({"DITTA", "LOTTO"}, letto.Select(Function(t) t.Codice))
        Assert.Equal("Codice ditta", letto("DITTA").Descrizione)
    End Sub

End Class

Imports SolraDex.Interceptor.PropertyCodes

Public Class PropertyCodesTests

    <Fact>
    Public Sub UnCodiceGiaPresenteNellElencoERifiutato()
        Dim elenco As New Connessioni
        elenco.Add(New Connessione With {.Codice = "ERP"})
        Dim crm As New Connessione With {.Codice = "CRM"}
        elenco.Add(crm)

        Dim aggiunta As Exception = Assert.Throws(Of ArgumentException)(Sub() elenco.Add(New Connessione With {.Codice = "ERP"}))
        Dim modifica As Exception = Assert.Throws(Of ArgumentException)(Sub() crm.Codice = "ERP")

        Assert.StartsWith("Chiave es", aggiunta.Message)
        Assert.StartsWith("Chiave es", modifica.Message)
        Assert.Equal("CRM", crm.Codice)
        Assert.Same(crm, elenco("CRM"))
        elenco.RemoveAt(0)
        crm.Codice = "ERP"
        Assert.True(elenco.Contains("ERP"))
    End Sub

End Class

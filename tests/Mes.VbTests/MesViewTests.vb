Imports SolraDex.Alyante.Security

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class MesViewTests
    Implements IDisposable

    Private ReadOnly CartellaMes As String = Path.Combine(Path.GetTempPath(), "mes-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly NomeDb As String = "MES" & Guid.NewGuid().ToString("N")
    ''' <summary>The MES database (the SQL Server stand-in of the tests).</summary>
    Private ReadOnly Sql As New Wfo.Tests.FakeSqlServer()
    Private ReadOnly Server As String = "127.0.0.1," & Sql.Port.ToString()

    ''' <summary>Writes TSMESBackEnd.cfg and gives the database the orders of companies 1 and 2.</summary>
    Private Sub PreparaMes(ByVal passwordNelCfg As String)
        Directory.CreateDirectory(CartellaMes)
        Dim cfg As New Global.MES.Configuration.BackEndConfiguration
        cfg.DatabaseSettings.DBUser = "mes"
        cfg.DatabaseSettings.DBPassword = passwordNelCfg
        cfg.SaveToFile(Path.Combine(CartellaMes, "TSMESBackEnd.cfg"))

        Sql.Answer("[SitOrd]", {"Azienda:Int32", "Ordine"}, {1, "ODL-001"}, {2, "ODL-900"}, {1, "ODL-002"})
    End Sub

    Private Shared Function PasswordCifrata() As String
        Return Convert.ToBase64String(Text.Encoding.UTF8.GetBytes(New PasswordStorage().XOREncrypt("segreta")))
    End Function

    ''' <summary>Shows the form and returns the orders listed by the view it holds, read with the owner of TSMESBackEnd.cfg.</summary>
    Private Function OrdiniMostrati(ByVal f As Form, ByVal vista As Control) As String()
        f.Show()
        Application.DoEvents()
        Assert.Equal("viewSitePanel", vista.Name)
        Dim grid As DataGridView = CType(vista.Controls.Find("grid", True).Single(), DataGridView)
        Assert.Equal({"mes", "segreta", NomeDb}, Sql.Logins.Last())
        Return grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("Ordine").Value)).ToArray()
    End Function

    <Fact>
    Public Sub Vista4MostraGliOrdiniDellAziendaConPasswordCifrata()
        PreparaMes(PasswordCifrata())
        Using f As New MESExternalView4.MESExternalViewForm4
            f.Initialize(CartellaMes, Server, NomeDb, "admin", "")
            f.OpenView(1, MESExternalView4.ViewTypeEnum4.SitOrd)
            Assert.Equal({"ODL-001", "ODL-002"}, OrdiniMostrati(f, f.Controls(0).Controls(0)))
        End Using
    End Sub

    <Fact>
    Public Sub Vista2MostraGliOrdiniDellAzienda()
        PreparaMes("segreta")
        Using f As New MESExternalView2.MESExternalViewForm2
            f.Initialize(CartellaMes, Server, NomeDb, "admin", "")
            f.OpenView(2, MESExternalView2.ViewTypeEnum2.SitOrd)
            Assert.Equal({"ODL-900"}, OrdiniMostrati(f, f.Controls(0).Controls(0)))
        End Using
    End Sub

    <Fact>
    Public Sub Vista5MostraGliOrdiniDellAziendaConPasswordCifrata()
        PreparaMes(PasswordCifrata())
        Using f As New MESExternalView5.MESExternalViewForm5
            f.Initialize(CartellaMes, Server, NomeDb, "admin", "")
            f.OpenView(1, MESExternalView5.ViewTypeEnum5.SitOrd)
            Assert.Equal({"ODL-001", "ODL-002"}, OrdiniMostrati(f, f.Controls(0).Controls(0)))
        End Using
    End Sub

    <Fact>
    Public Sub Vista5SenzaCartellaOConfigurazioneNonSiInizializza()
        Dim opener As New MESExternalView5.MESExternalOpener5
        Assert.Equal("MESFolderPath", Assert.Throws(Of NullReferenceException)(Sub() opener.InitXafApplication("127.0.0.1", NomeDb, "admin", "")).Message)
        opener.SetMESFolderPath(Path.GetTempPath())
        Assert.Equal("TSMESBackEnd.cfg", Assert.Throws(Of NullReferenceException)(Sub() opener.InitXafApplication("127.0.0.1", NomeDb, "admin", "")).Message)
        Using c As New MESExternalView5.MESExternalViewControl5
            Assert.Throws(Of NullReferenceException)(Sub() c.OpenView(1, MESExternalView5.ViewTypeEnum5.SitOrd))
        End Using
    End Sub

    <Fact>
    Public Sub Vista5DataFormatDecifraSoloLaPasswordMarcata()
        Assert.Equal("segreta", MESExternalView5.MESExternalOpener5.DataFormat(PasswordCifrata()))
        Assert.Equal("in chiaro", MESExternalView5.MESExternalOpener5.DataFormat("in chiaro"))
        Assert.Equal("", MESExternalView5.MESExternalOpener5.DataFormat(" "))
    End Sub

    <Fact>
    Public Sub LaVistaApertaPerUltimaEQuellaMostrata()
        PreparaMes("segreta")
        Using f4 As New MESExternalView4.MESExternalViewForm4, f2 As New MESExternalView2.MESExternalViewForm2, f5 As New MESExternalView5.MESExternalViewForm5
            f4.Initialize(CartellaMes, Server, NomeDb, "admin", "")
            f4.OpenView(1, MESExternalView4.ViewTypeEnum4.SitOrd)
            f4.OpenView(2, MESExternalView4.ViewTypeEnum4.SitOrd)
            Assert.Equal({"ODL-900"}, OrdiniMostrati(f4, f4.Controls(0).Controls(0)))
            f2.Initialize(CartellaMes, Server, NomeDb, "admin", "")
            f2.OpenView(1, MESExternalView2.ViewTypeEnum2.SitOrd)
            f2.OpenView(2, MESExternalView2.ViewTypeEnum2.SitOrd)
            Assert.Equal({"ODL-900"}, OrdiniMostrati(f2, f2.Controls(0).Controls(0)))
            f5.Initialize(CartellaMes, Server, NomeDb, "admin", "")
            f5.OpenView(1, MESExternalView5.ViewTypeEnum5.SitOrd)
            f5.OpenView(2, MESExternalView5.ViewTypeEnum5.SitOrd)
            Assert.Equal({"ODL-900"}, OrdiniMostrati(f5, f5.Controls(0).Controls(0)))
        End Using
    End Sub

    ''' <summary>Runs apri, which shows a view in a modal window of its own, and returns the employees listed there, closing it.</summary>
    Private Shared Function DipendentiInFinestra(ByVal apri As Action) As String()
        Dim dipendenti As String() = Nothing
        Using t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   For Each finestra As Form In Application.OpenForms.Cast(Of Form)().Where(Function(w) w.Visible AndAlso w.Modal).ToList()
                                       Dim grid As DataGridView = CType(finestra.Controls.Find("grid", True).Single(), DataGridView)
                                       dipendenti = grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("Dipendente").Value)).ToArray()
                                       finestra.Close()
                                   Next
                               End Sub
            t.Start()
            apri()
        End Using
        Return dipendenti
    End Function

    <Fact>
    Public Sub LaVistaDellePresenzeSiApreInUnaFinestraASe()
        PreparaMes("segreta")
        Sql.Answer("[IntPresenze]", {"Azienda:Int32", "Dipendente"}, {1, "Rossi"}, {2, "Bianchi"})
        Dim opener4 As New MESExternalView4.MESExternalOpener4
        opener4.SetMESFolderPath(CartellaMes)
        opener4.InitXafApplication(Server, NomeDb, "admin", "")
        Assert.Equal({"Rossi"}, DipendentiInFinestra(Sub() opener4.OpenXafView(1, MESExternalView4.ViewTypeEnum4.IntPresenze)))
        Dim opener2 As New MESExternalView2.MESExternalOpener2
        opener2.SetMESFolderPath(CartellaMes)
        opener2.InitXafApplication(Server, NomeDb, "admin", "")
        Assert.Equal({"Bianchi"}, DipendentiInFinestra(Sub() opener2.OpenXafView(2, MESExternalView2.ViewTypeEnum2.IntPresenze)))
        Dim opener5 As New MESExternalView5.MESExternalOpener5
        opener5.SetMESFolderPath(CartellaMes)
        opener5.InitXafApplication(Server, NomeDb, "admin", "")
        Assert.Equal({"Rossi"}, DipendentiInFinestra(Sub() opener5.OpenXafView(1, MESExternalView5.ViewTypeEnum5.IntPresenze)))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Sql.Dispose()
        Try
            Directory.Delete(CartellaMes, True)
        Catch
        End Try
    End Sub

End Class

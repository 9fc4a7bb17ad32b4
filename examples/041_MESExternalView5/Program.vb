Imports System.IO
Imports System.Windows.Forms
Imports DevExpress.ExpressApp.Xpo
Imports DevExpress.Xpo.DB

' Example for part 041_MESExternalView5: does the VB6 host's part. It prepares an MES folder with its
' TSMESBackEnd.cfg (database owner "mes", password stored encrypted), puts the orders of two companies
' in the stand-in's data store for server 127.0.0.1 / database MES, then creates the interop form,
' initializes it and opens the order-situation view of company 1.
Module Program

    <STAThread()> _
    Sub Main()
        Dim cartellaMes As String = Path.Combine(Path.GetTempPath(), "mes-example")
        Directory.CreateDirectory(cartellaMes)
        Dim cfg As New Global.MES.Configuration.BackEndConfiguration
        cfg.DatabaseSettings.DBUser = "mes"
        Dim cifrata As String = New SolraDex.Alyante.Security.PasswordStorage().XOREncrypt("segreta")
        cfg.DatabaseSettings.DBPassword = Convert.ToBase64String(Text.Encoding.UTF8.GetBytes(cifrata))
        cfg.SaveToFile(Path.Combine(cartellaMes, "TSMESBackEnd.cfg"))

        Dim db As DataSet = ConnectionStringDataStoreProvider.GetDatabase(MSSqlConnectionProvider.GetConnectionString("127.0.0.1", "mes", "segreta", "MES"))
        Dim ordini As DataTable = db.Tables.Add("SitOrd")
        ordini.Columns.Add("Azienda", GetType(Integer))
        ordini.Columns.Add("Ordine", GetType(String))
        ordini.Columns.Add("Articolo", GetType(String))
        ordini.Columns.Add("Quantita", GetType(Decimal))
        ordini.Rows.Add(1, "ODL-001", "Telaio", 120D)
        ordini.Rows.Add(1, "ODL-002", "Ruota", 480D)
        ordini.Rows.Add(2, "ODL-900", "Sella", 60D)

        Dim f As New MESExternalView5.MESExternalViewForm5
        f.Initialize(cartellaMes, "127.0.0.1", "MES", "admin", "")
        f.OpenView(1, MESExternalView5.ViewTypeEnum5.SitOrd)
        Application.Run(f)
    End Sub

End Module

Imports System.IO
Imports System.Windows.Forms

' Example for part 041_MESExternalView5: does the VB6 host's part. It prepares an MES folder with its
' TSMESBackEnd.cfg (database owner "mes", password stored encrypted), then creates the interop form,
' initializes it for the SQL Server and database given (127.0.0.1 and MES when left out) and opens the
' order-situation view of company 1, which lists the rows of the database's table SitOrd; an error is printed.
Module Program

    <STAThread()> _
    Sub Main(ByVal args As String())
        Dim cartellaMes As String = Path.Combine(Path.GetTempPath(), "mes-example")
        Directory.CreateDirectory(cartellaMes)
        Dim cfg As New Global.MES.Configuration.BackEndConfiguration
        cfg.DatabaseSettings.DBUser = "mes"
        Dim cifrata As String = New SolraDex.Alyante.Security.PasswordStorage().XOREncrypt("segreta")
        cfg.DatabaseSettings.DBPassword = Convert.ToBase64String(Text.Encoding.UTF8.GetBytes(cifrata))
        cfg.SaveToFile(Path.Combine(cartellaMes, "TSMESBackEnd.cfg"))

        Dim f As New MESExternalView5.MESExternalViewForm5
        f.Initialize(cartellaMes, If(args.Length > 0, args(0), "127.0.0.1"), If(args.Length > 1, args(1), "MES"), "admin", "")
        Try
            f.OpenView(1, MESExternalView5.ViewTypeEnum5.SitOrd)
        Catch ex As Exception
            Console.WriteLine(ex.Message)
            Return
        End Try
        Application.Run(f)
    End Sub

End Module

Imports System.IO
Imports System.Windows.Forms

' Example for part 031_MESExternalView2: does the VB6 host's part. It prepares an MES folder with its
' TSMESBackEnd.cfg (database owner "mes"; this version reads the password as stored), then creates the interop form,
' initializes it for the SQL Server and database given (127.0.0.1 and MES when left out) and opens the
' order-situation view of company 1, which lists the rows of the database's table SitOrd; an error is printed.
Module Program

    <STAThread()> _
    Sub Main(ByVal args As String())
        Dim cartellaMes As String = Path.Combine(Path.GetTempPath(), "mes-example")
        Directory.CreateDirectory(cartellaMes)
        Dim cfg As New Global.MES.Configuration.BackEndConfiguration
        cfg.DatabaseSettings.DBUser = "mes"
        cfg.DatabaseSettings.DBPassword = "segreta"
        cfg.SaveToFile(Path.Combine(cartellaMes, "TSMESBackEnd.cfg"))

        Dim f As New MESExternalView2.MESExternalViewForm2
        f.Initialize(cartellaMes, If(args.Length > 0, args(0), "127.0.0.1"), If(args.Length > 1, args(1), "MES"), "admin", "")
        Try
            f.OpenView(1, MESExternalView2.ViewTypeEnum2.SitOrd)
        Catch ex As Exception
            Console.WriteLine(ex.Message)
            Return
        End Try
        Application.Run(f)
    End Sub

End Module

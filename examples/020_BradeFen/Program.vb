' Example for 020_BradeFen: does the COM caller's part, a company search and the list of stored reports.
' Usage: BradeFenExample.exe [threeStepUrl] [retrieveReportUrl] [vatNumber]
'        (defaults: the two service addresses of the project's settings, on 127.0.0.1)
Imports BradeFen

Module Program
    Function Main(args As String()) As Integer
        Dim ws As New DrameliaWS.DrameliaWS With {.Username = "demo", .Password = "demo", .Timeout = 10,
            .Address = If(args.Length > 0, args(0), "http://127.0.0.1:8080/WSCorporate_1/ThreeStepService")}
        ws.CompanyParameters = New CLSFW_AziendaParametri With {.PartitaIva = If(args.Length > 2, args(2), "01234567890")}
        Dim aziende = ws.CercaAzienda()
        If aziende Is Nothing Then
            Console.WriteLine("CercaAzienda: error code " & ws.ErrorCode)
        Else
            For i = 0 To aziende.RowCount - 1
                Console.WriteLine("CercaAzienda: " & aziende.GetValue(i).Nome & " " & aziende.GetValue(i).PartitaIva)
            Next
        End If
        Dim report As New DrameliaRetrieveReportWS With {.Username = "demo", .Password = "demo", .Timeout = 10,
            .Address = If(args.Length > 1, args(1), "http://127.0.0.1:8080/WSCorporate_1/RetrieveReportService")}
        Dim lista = report.ListaReport(0)
        Console.WriteLine(If(lista Is Nothing, "ListaReport: no answer", "ListaReport: " & lista.RowCount & " reports"))
        Return If(aziende Is Nothing OrElse lista Is Nothing, 1, 0)
    End Function
End Module

' Example for 020_BradeFen: does the COM caller's part against the local stand-in of the Lince services
' (stubs/LocalServices/LinceServices.vb on 127.0.0.1, account demo/demo, three companies): a company search by VAT
' number, the purchase of a report on the active company found, the list of the report requests not yet delivered,
' then one search with a wrong password.
' Usage: BradeFenExample.exe [vatNumber] [productCode]
Imports BradeFen

Module Program
    Function Main(args As String()) As Integer
        Dim companies = "<companies>" & LinceServices.Company(76, "Acme Srl", False, "01234567890") & "</companies>" &
                        "<companies>" & LinceServices.Company(77, "Acme Srl", True, "01234567890") & "</companies>" &
                        "<companies>" & LinceServices.Company(78, "Beta spa", True, "09876543210") & "</companies>"
        Using lince As New LinceServices("demo", "demo", companies)
            Dim vat = If(args.Length > 0, args(0), "01234567890")
            Dim ws = Client(lince, "demo")
            ws.CompanyParameters = New CLSFW_AziendaParametri With {.PartitaIva = vat}
            Dim aziende = ws.CercaAzienda()
            If aziende Is Nothing Then
                Console.WriteLine("CercaAzienda: error code " & ws.ErrorCode)
            Else
                Console.WriteLine("CercaAzienda " & vat & ": " & aziende.RowCount & " companies")
                For i = 0 To aziende.RowCount - 1
                    Console.WriteLine("  " & aziende.GetValue(i).Nome & " " & aziende.GetValue(i).PartitaIva & If(aziende.GetValue(i).Attiva, " active", " inactive"))
                Next
            End If
            ws.BuyParameters = New CLSFW_ParametriAcquisto With {.CodiceProdotto = If(args.Length > 1, args(1), "FULL"), .Lingua = Lingua.ITALIANO,
                                                                .Urgenza = Urgenza.MASSIMA, .Canale = Canale.MAIL, .Email = "ufficio@example.it", .RifUtente = "EX1"}
            Dim richiesta = ws.AcquistaProdotto()
            Console.WriteLine("AcquistaProdotto: request " & richiesta & " " & ws.ErrorCode)
            Dim report As New DrameliaRetrieveReportWS With {.Username = "demo", .Password = "demo", .Timeout = 10, .Address = lince.Service.Address}
            Dim lista = report.ListaReport(2)
            If lista Is Nothing Then
                Console.WriteLine("ListaReport: no answer")
            Else
                For i = 0 To lista.RowCount - 1
                    Console.WriteLine("ListaReport (not delivered): " & lista.GetValue(i))
                Next
            End If

            Dim wrong = Client(lince, "wrong")
            wrong.CompanyParameters = New CLSFW_AziendaParametri With {.PartitaIva = vat}
            Console.WriteLine("Wrong password: " & If(wrong.CercaAzienda() Is Nothing, "refused, error code " & wrong.ErrorCode, "accepted"))
            Return If(aziende Is Nothing OrElse lista Is Nothing, 1, 0)
        End Using
    End Function

    Private Function Client(lince As LinceServices, password As String) As DrameliaWS.DrameliaWS
        Return New DrameliaWS.DrameliaWS With {.Username = "demo", .Password = password, .Timeout = 10, .Address = lince.Service.Address}
    End Function
End Module

Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports BradeFen
Imports Xunit

Module LinceClient
    ''' <summary>The client of the tests, signed in with the stand-in's account u/p.</summary>
    <System.Runtime.CompilerServices.Extension>
    Public Function Client(f As LinceServices) As DrameliaWS.DrameliaWS
        Return New DrameliaWS.DrameliaWS With {.Address = f.Service.Address, .Username = "u", .Password = "p", .Timeout = 10}
    End Function
End Module

Public Class DrameliaWSTests

    <Fact>
    Public Sub CercaPersona_MapsPeopleCompaniesAndAddresses()
        Using f As New LinceServices("u", "p")
            Dim c = f.Client()
            c.PersonParameters = New CLSFW_PersonaParametri With {.Nome = "Mario", .Cognome = "Rossi", .DataDiNascita = New Date(1980, 5, 17), .Citta = ""}
            Dim res = c.CercaPersona()
            Assert.Equal(1, res.RowCount)
            Dim p = res.GetValue(0)
            Assert.Equal("Rossi", p.Cognome)
            Assert.Equal("901", p.Codice)
            Assert.Equal(New Date(1980, 5, 17), p.DataDiNascita)
            Assert.Equal("Monza", p.CittaResidenza)
            Dim a = p.Aziende.GetValue(0)
            Assert.True(a.Attiva)
            Assert.Equal("123456", a.NumeroREA)
            Assert.Equal("Via Roma 1", a.Indirizzi.GetValue(0).Via)
            Assert.True(a.Indirizzi.GetValue(0).IsIndirizzoLegale)
            Dim req = f.Service.LastRequest
            Assert.Contains("<name>Mario</name>", req)
            Assert.Contains("<surname>Rossi</surname>", req)
            Assert.Contains("<birthday>1980-05-17T00:00:00</birthday>", req)
            Assert.DoesNotContain("cityOfResidence", req)
        End Using
    End Sub

    <Fact>
    Public Sub CercaAzienda_ServiceErrorGivesItsNumericCode()
        Using f As New LinceServices("u", "p") With {.SearchError = "TOO_MANY_SEARCH_RESULTS"}
            Dim c = f.Client()
            c.CompanyParameters = New CLSFW_AziendaParametri With {.Denominazione = "Acme"}
            Assert.Null(c.CercaAzienda())
            Assert.Equal("12", c.ErrorCode)
        End Using
    End Sub

    <Fact>
    Public Sub CercaAzienda_MapsEveryCompanyAndSendsTheFilledFields()
        Using f As New LinceServices("u", "p")
            Dim c = f.Client()
            c.CompanyParameters = New CLSFW_AziendaParametri With {.Denominazione = "Acme", .RegistrazioneREA = "123456", .ProvinciaREA = "MI"}
            Dim res = c.CercaAzienda()
            Assert.Equal(2, res.RowCount)
            Assert.False(res.GetValue(0).Attiva)
            Assert.Equal(New Date(2001, 2, 3), res.GetValue(1).DataRegistrazione)
            Assert.Equal("Milano", res.GetValue(1).Indirizzi.GetValue(0).Citta)
            Assert.Contains("<registrationNumber>123456</registrationNumber>", f.Service.LastRequest)
            Assert.Contains("<companyName>Acme</companyName>", f.Service.LastRequest)
        End Using
    End Sub

    <Fact>
    Public Sub CercaAzienda3S_PicksTheActiveCompanyOrReportsNoSingleMatch()
        Using f As New LinceServices("u", "p")
            Dim c = f.Client()
            c.CompanyParameters = New CLSFW_AziendaParametri With {.PartitaIva = "01234567890"}
            Assert.Equal("77", c.CercaAzienda3S().CodiceAzienda)
        End Using
        Using f As New LinceServices("u", "p", "<companies>" & LinceServices.Company(1, "A", False) & "</companies><companies>" & LinceServices.Company(2, "B", False) & "</companies>")
            Dim c = f.Client()
            c.CompanyParameters = New CLSFW_AziendaParametri With {.PartitaIva = "01234567890"}
            Assert.Null(c.CercaAzienda3S())
            Assert.Equal("90", c.ErrorCode)
        End Using
        Using f As New LinceServices("u", "p", "")
            Dim c = f.Client()
            c.CompanyParameters = New CLSFW_AziendaParametri With {.PartitaIva = "01234567890"}
            Assert.Null(c.CercaAzienda3S())
            Assert.Equal("94", c.ErrorCode)
        End Using
    End Sub

    <Fact>
    Public Sub AcquistaProdotto_FindsListsAndBuysWithTheChosenOptions()
        Using f As New LinceServices("u", "p")
            Dim c = f.Client()
            c.CompanyParameters = New CLSFW_AziendaParametri With {.PartitaIva = "01234567890"}
            c.BuyParameters = New CLSFW_ParametriAcquisto With {.CodiceProdotto = "FULL", .Lingua = Lingua.INGLESE, .Urgenza = Urgenza.MASSIMA,
                                                                .Canale = Canale.MAIL, .Email = "a@b.it", .RifUtente = "R1", .Note = "n"}
            Assert.Equal("4711", c.AcquistaProdotto())
            Assert.Equal("", c.ErrorCode)
            Assert.Equal("77", c.Company.CodiceAzienda)
            Dim req = f.Service.LastRequest
            Assert.Contains("<companyCode>77</companyCode>", req)
            Assert.Contains("<code>FULL</code>", req)
            Assert.Matches("<subProducts>\s*<code>BIL</code>", req)
            Assert.Contains("<deliveryChannel>MAIL</deliveryChannel>", req)
            Assert.Contains("<urgency>2</urgency>", req)
            Assert.Contains("<language>ENGLISH</language>", req)
            Assert.Contains("<userReference>R1</userReference>", req)
            Assert.Contains("<mail>a@b.it</mail>", req)
        End Using
    End Sub

    <Fact>
    Public Sub AcquistaProdotto_UnknownProductCodeGives93()
        Using f As New LinceServices("u", "p")
            Dim c = f.Client()
            c.CompanyParameters = New CLSFW_AziendaParametri With {.PartitaIva = "01234567890"}
            c.BuyParameters = New CLSFW_ParametriAcquisto With {.CodiceProdotto = "NOPE", .Lingua = Lingua.TEDESCO}
            Assert.Equal("", c.AcquistaProdotto())
            Assert.Equal("93", c.ErrorCode)
            Assert.DoesNotContain(f.Service.Requests, Function(r) r.Contains("buyReport"))
        End Using
    End Sub

    <Fact>
    Public Sub AcquistaProdottoPersona_BuysForTheSinglePersonFound()
        Using f As New LinceServices("u", "p")
            Dim c = f.Client()
            c.PersonParameters = New CLSFW_PersonaParametri With {.CodiceFiscale = "RSSMRA80E17F205X"}
            Dim persona = c.CercaPersona3S()
            Assert.Equal("901", persona.CodicePersona)
            Dim lista = c.ListaProdottiPersona(persona)
            Assert.Equal(1, lista.RowCountProdotti)
            Dim prodotto = lista.ProdottiPersona.GetValue(0)
            Assert.Equal(2, prodotto.LingueDisponibili.RowCount)
            Assert.Equal(1, prodotto.SottoProdotti.RowCount)
            Assert.Equal(4711, c.AcquistaProdottoPersona(persona, prodotto))
            Dim req = f.Service.LastRequest
            Assert.Contains("<fiscalCode>RSSMRA80E17F205X</fiscalCode>", req)
            Assert.Contains("<urgency>1</urgency>", req)
            Assert.Contains("<language>ITALIAN</language>", req)
            Assert.Contains("<deliveryChannel>WEB_AND_MAIL</deliveryChannel>", req)
        End Using
    End Sub

    <Fact>
    Public Sub AcquistaBilancioAzienda_TakesTheNearestUrgencyAndSendsThePeriod()
        Using f As New LinceServices("u", "p")
            Dim c = f.Client()
            c.CompanyParameters = New CLSFW_AziendaParametri With {.PartitaIva = "01234567890"}
            Dim azienda = c.CercaAzienda3S()
            Dim prodotto = c.ListaProdottiAzienda(azienda).ProdottiAzienda.GetValue(0)
            c.BuyParameters = New CLSFW_ParametriAcquisto With {.Urgenza = 3, .Lingua = Lingua.TEDESCO, .Canale = Canale.WEB}
            Assert.Equal(4711L, c.AcquistaBilancioAzienda(azienda, prodotto, New it.lince.wscorp.accountLapse()))
            Dim req = f.Service.LastRequest
            Assert.Contains("<urgency>2</urgency>", req)
            Assert.Contains("<language>ITALIAN</language>", req)
            Assert.Contains("<deliveryChannel>WEB</deliveryChannel>", req)
            Assert.Matches("<professionalProduct>(<trend[^>]*/>)?<accountLapse", req)

            Assert.NotNull(c.GetProfessionalAccount(azienda, prodotto))
            Assert.Matches("<compact[^>]*>true</compact>", f.Service.LastRequest)
        End Using
    End Sub

    <Fact>
    Public Sub AcquistaProdottoAzienda_AnswerWithoutResultOrWithAnErrorGivesItsCode()
        Dim result As String = ""
        Using f As New LinceServices("u", "p"), buy As New SoapListener(Function(b) SoapListener.Envelope("<ns:buyReportResponse xmlns:ns=""http://www.lince.it/WSCorporate_1/ThreeStepService"">" & result & "</ns:buyReportResponse>"))
            Dim c = f.Client()
            c.CompanyParameters = New CLSFW_AziendaParametri With {.PartitaIva = "01234567890"}
            Dim azienda = c.CercaAzienda3S()
            Dim prodotto = c.ListaProdottiAzienda(azienda).ProdottiAzienda.GetValue(0)
            c.BuyParameters = New CLSFW_ParametriAcquisto With {.Lingua = Lingua.ITALIANO, .Canale = Canale.WEB}
            c.Address = buy.Address
            Assert.Equal("", c.AcquistaProdottoAzienda(azienda, prodotto))
            Assert.Equal("98", c.ErrorCode)

            result = "<buyResult><error><errorType>INSUFFICENT_CREDIT</errorType></error></buyResult>"
            Assert.Equal("", c.AcquistaProdottoAzienda(azienda, prodotto))
            Assert.Equal("4", c.ErrorCode)
        End Using
    End Sub

    <Fact>
    Public Sub FaultAndTransportErrors_GiveTheirCodes()
        Using fault As New SoapListener(Function(b) SoapListener.Fault("server down"))
            Dim c = New DrameliaWS.DrameliaWS With {.Address = fault.Address, .Timeout = 10}
            c.CompanyParameters = New CLSFW_AziendaParametri With {.Denominazione = "Acme"}
            Assert.Null(c.CercaAzienda())
            Assert.Equal("98", c.ErrorCode)
        End Using
        Using unavailable As New SoapListener(Function(b) New SoapListener.Reply With {.Status = 503, .ContentType = "text/plain", .Body = Encoding.UTF8.GetBytes("busy")})
            Dim c = New DrameliaWS.DrameliaWS With {.Address = unavailable.Address, .Timeout = 10}
            c.PersonParameters = New CLSFW_PersonaParametri With {.Cognome = "Rossi"}
            Assert.Null(c.CercaPersona3S())
            Assert.Equal("97", c.ErrorCode)
        End Using
    End Sub
End Class

Public Class DrameliaRetrieveReportWSTests
    Private Const Ns As String = "http://www.lince.it/WSCorporate_1/RetrieveReportService"

    <Fact>
    Public Sub ListaReport_ReturnsTheRequestCodes()
        Using s As New SoapListener(Function(b) SoapListener.Envelope("<ns:queryRequestDbResponse xmlns:ns=""" & Ns & """><requestCodes>11</requestCodes><requestCodes>4711</requestCodes></ns:queryRequestDbResponse>"))
            Dim ws As New DrameliaRetrieveReportWS With {.Address = s.Address, .Timeout = 10}
            Dim lista = ws.ListaReport(2)
            Assert.Equal(2, lista.RowCount)
            Assert.Equal("4711", lista.GetValue(1))
            Assert.Contains("<dataBaseQueryFilter>NOT_DELIVERED</dataBaseQueryFilter>", s.LastRequest)
        End Using
    End Sub

    <Fact>
    Public Sub OttieniReport_SavesTheMtomDocument()
        Dim pdf = Encoding.ASCII.GetBytes("%PDF-1.4 report")
        Using s As New SoapListener(Function(b) SoapListener.Mtom("<ns:retrieveReportResponse xmlns:ns=""" & Ns & """><report><document>" & SoapListener.XopInclude & "</document></report></ns:retrieveReportResponse>", pdf))
            Dim dir = Path.Combine(Path.GetTempPath(), "lince" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
            Directory.CreateDirectory(dir)
            Dim ws As New DrameliaRetrieveReportWS With {.Address = s.Address, .Timeout = 10, .FilePath = dir}
            Assert.True(ws.OttieniReport("12345", 0))
            Assert.Equal(pdf, File.ReadAllBytes(dir & "12345.pdf"))
            Assert.Contains("<reportCode>12345</reportCode><documentFormat>0</documentFormat><documentType>REPORT</documentType>", s.LastRequest)
            Assert.Contains("http://www.w3.org/2003/05/soap-envelope", s.LastRequest)
        End Using
    End Sub

    <Fact>
    Public Sub OttieniReport_TextFormatAndMissingReport()
        Dim txt = Convert.ToBase64String(Encoding.ASCII.GetBytes("report text"))
        Dim reply = "<report><document>" & txt & "</document></report>"
        Using s As New SoapListener(Function(b) SoapListener.Envelope("<ns:retrieveReportResponse xmlns:ns=""" & Ns & """>" & reply & "</ns:retrieveReportResponse>", True))
            Dim dir = Path.Combine(Path.GetTempPath(), "lince" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
            Directory.CreateDirectory(dir)
            Dim ws As New DrameliaRetrieveReportWS With {.Address = s.Address, .Timeout = 10, .FilePath = dir}
            Assert.True(ws.OttieniReport("7", 2))
            Assert.Equal("report text", File.ReadAllText(dir & "7.txt"))
            reply = ""
            Assert.False(ws.OttieniReport("8", 2))
            Assert.False(File.Exists(dir & "8.txt"))
        End Using
    End Sub

    <Fact>
    Public Sub OttieniReport_FaultReturnsFalse()
        Using s As New SoapListener(Function(b) SoapListener.Fault("report not found"))
            Dim ws As New DrameliaRetrieveReportWS With {.Address = s.Address, .Timeout = 10, .FilePath = Path.GetTempPath()}
            Assert.False(ws.OttieniReport("9", 0))
            Assert.Equal(1, s.Requests.Count)
        End Using
    End Sub
End Class

Public Class DrameliaXmlParserTests

    <Fact>
    Public Sub ParseXml_ReadsTheTaggedFieldsAndDropsMissingOnes()
        Dim file = Path.GetTempFileName()
        IO.File.WriteAllText(file, "<report xmlns=""urn:lince:report""><company><name>Acme Srl</name><rating>A2</rating></company><empty/></report>")
        Dim parser As New CLSFW_DrameliaXmlParser()
        parser.DrameliaXmlParser(file)
        Dim tags As New CLSFW_ListaTagProdotto()
        tags.Add(1, "Ragione sociale", "urn:lince:report", "name", "RAGSOC")
        tags.Add(2, "Fido", "urn:lince:report", "credit", "FIDO")
        tags.Add(3, "Rating", "urn:lince:report", "rating", "RATING")
        tags.Add(4, "Vuoto", "urn:lince:report", "empty", "VUOTO")
        Dim dati = parser.ParseXml(tags)
        Assert.Equal(2, dati.RowCount)
        Assert.Equal("Acme Srl", dati.GetValue(0).Valore)
        Assert.Equal("RAGSOC", dati.GetValue(0).Campo)
        Assert.Equal(3, dati.GetValue(1).Indice)
        Assert.Equal("A2", dati.GetValue(1).Valore)
    End Sub
End Class

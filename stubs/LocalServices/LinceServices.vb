' Stand-in (not the product's services) of the Lince company-information services that 020_BradeFen calls, for its
' tests (Soap.VbTests) and its example: ThreeStepService and RetrieveReportService on one SoapListener (127.0.0.1),
' behind HTTP Basic authentication of its account. Its data: the companies (Companies, "<companies>" elements), one
' person and the product catalogue. searchCompany and searchPerson answer the records that match the fields sent;
' retrieveCompanyProducts answers the company asked (by its code) with the catalogue; buyReport records a request
' (codes from 4711 on) and queryRequestDb lists the requests recorded (none delivered). SearchError sets an error
' answer for the searches.
Imports System.Text.RegularExpressions
Imports System.Xml.Linq

Public Class LinceServices
    Implements IDisposable

    Private Const Ns As String = "http://www.lince.it/WSCorporate_1/ThreeStepService"
    Private Const ReportNs As String = "http://www.lince.it/WSCorporate_1/RetrieveReportService"
    Public ReadOnly Service As SoapListener
    Public SearchError As String = Nothing
    Public ReadOnly Companies As String
    Public ReadOnly Requests As New List(Of Long)

    Public Const Address As String = "<addresses><street>Via Roma 1</street><zipCode>20100</zipCode><town>Milano</town><province>MI</province><country>IT</country><registeredOffice>true</registeredOffice></addresses>"
    Public Const Product As String = "<products><code>FULL</code><name>Report completo</name><availableLanguages>ITALIAN</availableLanguages><availableLanguages>ENGLISH</availableLanguages>" &
                                     "<availableUrgencies>1</availableUrgencies><availableUrgencies>5</availableUrgencies><availableUrgencies>2</availableUrgencies>" &
                                     "<subProducts><code>BIL</code><name>Bilancio</name></subProducts></products>"

    Public Shared Function Company(code As Integer, name As String, active As Boolean, Optional vat As String = "01234567890") As String
        Return "<companyCode>" & code & "</companyCode><name>" & name & "</name><fiscalCode>" & vat & "</fiscalCode><vatNumber>" & vat & "</vatNumber>" &
               "<reaProvince>MI</reaProvince><reaNumber>123456</reaNumber><active>" & active.ToString().ToLower() & "</active>" &
               "<registrationDate>2001-02-03T00:00:00</registrationDate><legalForm>SR</legalForm><istatCode>015146</istatCode>" & Address
    End Function

    Public Const Person As String = "<personCode>901</personCode><name>Mario</name><surname>Rossi</surname><fiscalCode>RSSMRA80E17F205X</fiscalCode><gender>M</gender>" &
                                    "<birthday>1980-05-17T00:00:00</birthday><hometown>Milano</hometown><cityOfResidence>Monza</cityOfResidence><provinceOfResidence>MB</provinceOfResidence>"

    Private Shared Function Answer(op As String, inner As String) As SoapListener.Reply
        Return SoapListener.Envelope("<ns:" & op & "Response xmlns:ns=""" & Ns & """>" & inner & "</ns:" & op & "Response>")
    End Function

    ''' <summary>The value of the first element of that local name in the request, or Nothing.</summary>
    Private Shared Function Field(xml As String, name As String) As String
        Dim m = Regex.Match(xml, "<(?:\w+:)?" & name & "(?:\s[^>]*)?>([^<]*)</")
        Return If(m.Success, m.Groups(1).Value, Nothing)
    End Function

    ''' <summary>The companies whose fields hold what the request asks (name contained, the others equal).</summary>
    Private Function Matching(body As String) As IEnumerable(Of XElement)
        Dim asked = {New String() {"companyName", "name"}, New String() {"vatNumber", "vatNumber"}, New String() {"fiscalCode", "fiscalCode"},
                     New String() {"registrationNumber", "reaNumber"}, New String() {"registrationProvince", "reaProvince"}, New String() {"companyCode", "companyCode"}}
        Return XElement.Parse("<all>" & Companies & "</all>").Elements("companies").Where(
            Function(c) asked.All(Function(a)
                                      Dim value = Field(body, a(0))
                                      If value Is Nothing Then Return True
                                      Dim own = CStr(c.Element(a(1)))
                                      Return If(a(0) = "companyName", own.IndexOf(value, StringComparison.OrdinalIgnoreCase) >= 0, own = value)
                                  End Function))
    End Function

    Private Shared Function Inner(e As XElement) As String
        Return String.Concat(e.Nodes())
    End Function

    Public Sub New(user As String, password As String, Optional companies As String = Nothing)
        If companies Is Nothing Then companies = "<companies>" & Company(76, "Acme Srl", False) & "</companies><companies>" & Company(77, "Acme Srl", True) & "</companies>"
        Me.Companies = companies
        Dim expected = "Basic " & Convert.ToBase64String(Text.Encoding.UTF8.GetBytes(user & ":" & password))
        Service = New SoapListener(
            Function(body)
                Dim err = If(SearchError Is Nothing, "", "<error><errorType>" & SearchError & "</errorType></error>")
                If body.Contains(":searchPerson ") OrElse body.Contains("<searchPerson ") Then
                    Dim found = (Field(body, "surname") Is Nothing OrElse Field(body, "surname") = Field(Person, "surname")) AndAlso
                                (Field(body, "fiscalCode") Is Nothing OrElse Field(body, "fiscalCode") = Field(Person, "fiscalCode"))
                    Dim active = Matching("").FirstOrDefault(Function(c) CStr(c.Element("active")) = "true")
                    Return Answer("searchPerson", "<personSearchResult>" & err & If(err = "" AndAlso found, "<persons>" & Person &
                                  If(active Is Nothing, "", "<companies>" & Inner(active) & "</companies>") & "</persons>", "") & "</personSearchResult>")
                ElseIf body.Contains("searchCompany") Then
                    Return Answer("searchCompany", "<searchResult>" & err & If(err = "", String.Concat(Matching(body)), "") & "</searchResult>")
                ElseIf body.Contains("retrieveCompanyProducts") Then
                    Dim asked = Matching("<companyCode>" & Field(body, "companyCode") & "</companyCode>").FirstOrDefault()
                    If asked Is Nothing Then Return SoapListener.Fault("company " & Field(body, "companyCode") & " unknown")
                    Return Answer("retrieveCompanyProducts", "<productListResult><company>" & Inner(asked) & "</company>" & Product & "</productListResult>")
                ElseIf body.Contains("retrievePersonProducts") Then
                    Return Answer("retrievePersonProducts", "<personProducts><person>" & Person & "</person>" & Product & "</personProducts>")
                ElseIf body.Contains("buyReport") Then
                    Requests.Add(4711 + Requests.Count)
                    Return Answer("buyReport", "<buyResult><requestCode>" & Requests.Last() & "</requestCode></buyResult>")
                ElseIf body.Contains("professionalAccount") Then
                    Return Answer("professionalAccount", "<account/>")
                ElseIf body.Contains("queryRequestDb") Then
                    Dim codes = If(Field(body, "dataBaseQueryFilter") = "DELIVERED", New List(Of Long), Requests)
                    Return SoapListener.Envelope("<ns:queryRequestDbResponse xmlns:ns=""" & ReportNs & """>" &
                                                 String.Concat(codes.Select(Function(c) "<requestCodes>" & c & "</requestCodes>")) & "</ns:queryRequestDbResponse>")
                End If
                Return SoapListener.Fault("unknown operation")
            End Function) With {.Authorize = Function(header) header = expected}
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Service.Dispose()
    End Sub
End Class

' Wraps a web service client proxy (ThreeStepWS) so callers can search people and companies, list
' the products offered for a found subject, and buy reports, translating between the CLSFW_ types
' and the service's request and response types. Each operation builds a new proxy, applies
' Username, Password, Address and a timeout, sends one request and maps the reply. Most failures
' are not thrown but recorded as text in ErrorCode, while the method returns Nothing, "" or 0.
' Search criteria come from PersonParameters or CompanyParameters and purchase options from
' BuyParameters, so these must be set before the matching call. AcquistaProdotto chains the steps:
' CercaAzienda3S, then ListaProdottiAzienda, then a match on BuyParameters.CodiceProdotto, then
' AcquistaProdottoAzienda.
Imports System.Net
Imports System.Runtime.InteropServices
Imports System.Web.Services.Protocols
Imports BradeFen.it.lince.wscorp
Namespace DrameliaWS
''' <summary>
''' With ClassInterfaceType.None, COM clients reach this class only through DrameliaWS_. Members
''' without an Implements clause, such as GetProfessionalAccount and AcquistaBilancioAzienda, are
''' reachable only from .NET code that uses the class type.
''' </summary>
<ClassInterface(ClassInterfaceType.None)> _
Public Class DrameliaWS
    Implements DrameliaWS_

#Region "Variabili e Proprietà"
    ''' <summary>
    ''' Username and password are read only when an operation builds its proxy, where they become a
    ''' NetworkCredential, so changing them affects the next call, not one already running.
    ''' </summary>
    Private mUsername As String
    Private mPassword As String
    ''' <summary>
    ''' Endpoint assigned to the proxy's Url before each request; nothing here checks its format.
    ''' </summary>
    Private mAddress As String
    ''' <summary>
    ''' Held in milliseconds, because the Timeout setter multiplies by 1000. Searches and purchases
    ''' apply it, but the two product-list methods use a fixed 20000 instead.
    ''' </summary>
    Private mTimeout As Integer
    ''' <summary>
    ''' Holds the last failure as text: either the service's errorType value or one of the local
    ''' codes 90 to 99. Only AcquistaProdotto clears it, so any other method can return Nothing
    ''' while an older code is still here.
    ''' </summary>
    Private mErrorCode As String


    ''' <summary>
    ''' Replaced by a new instance at the start of every operation, so only the settings re-applied
    ''' from the fields above carry from one call to the next.
    ''' </summary>
    Private WithEvents threeSteps As ThreeStepWS
    ''' <summary>
    ''' Must be non-null before CercaPersona or CercaPersona3S. Their criteria are read before the
    ''' Try block, so a missing object raises a NullReferenceException in the caller instead of
    ''' setting ErrorCode.
    ''' </summary>
    Private mPersonParameters As CLSFW_PersonaParametri
    ''' <summary>
    ''' Must be non-null before CercaAzienda, CercaAzienda3S or AcquistaProdotto, which read it
    ''' outside any Try block.
    ''' </summary>
    Private mCompanyParameters As CLSFW_AziendaParametri


    ''' <summary>
    ''' Purchase options (language, urgency, channel, notes, e-mail, product code) read by
    ''' AcquistaProdottoAzienda, AcquistaBilancioAzienda and AcquistaProdotto.
    ''' </summary>
    Private mBuyParameters As CLSFW_ParametriAcquisto

#End Region

#Region "Codici di Errore"
    ''' <summary>
    ''' The methods in this class never use these members. They assign ErrorCode from the service's
    ''' errorType value or from literal strings.
    ''' </summary>
    Public Enum CodiceErrore
        GENERIC_ERROR = 1
        INVALID_FISCAL_CODE = 7
        INVALID_CITY_COMPANY_CODE = 8
        TOO_MANY_SEARCH_RESULTS = 12
    End Enum


#End Region

    Public Property Username() As String Implements DrameliaWS_.Username
        Get
            Return Me.mUsername
        End Get
        Set(ByVal Value As String)
            Me.mUsername = Value
        End Set
    End Property
    Public Property Password() As String Implements DrameliaWS_.Password
        Get
            Return Me.mPassword
        End Get
        Set(ByVal Value As String)
            Me.mPassword = Value
        End Set
    End Property
    Public Property Address() As String Implements DrameliaWS_.Address
        Get
            Return Me.mAddress
        End Get
        Set(ByVal Value As String)
            Me.mAddress = Value
        End Set
    End Property

#Region "Funzioni Pubbliche"

    ''' <summary>
    ''' Runs a person search from PersonParameters and returns every match as a
    ''' CLSFW_PersonaRisultatoColl, each person carrying its companies and each company its
    ''' addresses. Returns Nothing when the service reports an error, when the reply has no persons
    ''' array, or when any exception occurs; ErrorCode tells the cases apart only for errors and
    ''' exceptions.
    ''' </summary>
    Public Function CercaPersona() As CLSFW_PersonaRisultatoColl Implements DrameliaWS_.CercaPersona
        Me.threeSteps = New ThreeStepWS()
        SPersonParameters = New searchPersonParameters
        SPerson = New searchPerson
        SPersonResponse = New searchPersonResponse
        Me.threeSteps.Credentials = New NetworkCredential(Me.mUsername, Me.mPassword)
        Me.threeSteps.Url = Me.mAddress
        ' Each criterion is copied only when it is non-empty, so unset criteria stay out of the
        ' request. VB's And evaluates both sides, but comparing a Nothing string with "" treats it
        ' as empty, so a null field does not fail here.
        If Not IsNothing(Me.PersonParameters.Nome) And Me.PersonParameters.Nome <> "" Then SPersonParameters.name = Me.PersonParameters.Nome
        If Not IsNothing(Me.PersonParameters.Cognome) And Me.PersonParameters.Cognome <> "" Then SPersonParameters.surname = Me.PersonParameters.Cognome
        ' The birthday is sent only when IsDate accepts it and it differs from the literal text
        ' "12:00:00 AM"; a value equal to that text is left out of the filter.
        If IsDate(Me.PersonParameters.DataDiNascita) And Me.PersonParameters.DataDiNascita <> "12:00:00 AM" Then SPersonParameters.birthday = Me.PersonParameters.DataDiNascita
        If Not IsNothing(Me.PersonParameters.Citta) And Me.PersonParameters.Citta <> "" Then SPersonParameters.cityOfResidence = Me.PersonParameters.Citta
        If Not IsNothing(Me.PersonParameters.CodiceFiscale) And Me.PersonParameters.CodiceFiscale <> "" Then SPersonParameters.fiscalCode = Me.PersonParameters.CodiceFiscale
        If Not IsNothing(Me.PersonParameters.Provincia) And Me.PersonParameters.Provincia <> "" Then SPersonParameters.provinceOfResidence = Me.PersonParameters.Provincia
        SPerson.arg0 = SPersonParameters
        ' The value is already in milliseconds. For example, after Timeout = 30 the proxy waits
        ' 30000 ms.
        Me.threeSteps.Timeout = Me.mTimeout
        Try
            SPersonResponse = Me.threeSteps.searchPerson(SPerson)
            Dim EError As New [error]
            ' The service reports problems inside the response rather than as a fault. A non-null
            ' error object means the search failed, and the numeric value of its errorType becomes
            ' ErrorCode; a value of 12, for example, is stored as "12".
            EError = SPersonResponse.personSearchResult.error
            If Not IsNothing(EError) Then
                Me.ErrorCode = CType(EError.errorType.Value, Integer)
                Return Nothing
            Else
                Dim PersonaRisultatoArrayList As New ArrayList
                ' When persons is Nothing the method returns Nothing without setting ErrorCode. An
                ' empty array instead yields an empty collection.
                If Not IsNothing(SPersonResponse.personSearchResult.persons) Then
                    For Each PersonaWS As person In SPersonResponse.personSearchResult.persons
                        Dim PersonaRisultato As New CLSFW_PersonaRisultato
                        ' Null strings from the service become "", so consumers of the result can
                        ' read these fields without checking for Nothing.
                        If Not IsNothing(PersonaWS.name) Then PersonaRisultato.Nome = PersonaWS.name Else PersonaRisultato.Nome = ""
                        If Not IsNothing(PersonaWS.surname) Then PersonaRisultato.Cognome = PersonaWS.surname Else PersonaRisultato.Cognome = ""
                        If Not IsNothing(PersonaWS.fiscalCode) Then PersonaRisultato.CodiceFiscale = PersonaWS.fiscalCode Else PersonaRisultato.CodiceFiscale = ""
                        If Not IsNothing(PersonaWS.cityOfResidence) Then PersonaRisultato.CittaResidenza = PersonaWS.cityOfResidence Else PersonaRisultato.CittaResidenza = ""
                        If Not IsNothing(PersonaWS.provinceOfResidence) Then PersonaRisultato.ProvinciaResidenza = PersonaWS.provinceOfResidence Else PersonaRisultato.ProvinciaResidenza = ""
                        If Not IsNothing(PersonaWS.hometown) Then PersonaRisultato.CittaNascita = PersonaWS.hometown Else PersonaRisultato.CittaNascita = ""
                        If Not IsNothing(PersonaWS.gender) Then PersonaRisultato.Sesso = PersonaWS.gender Else PersonaRisultato.Sesso = ""
                        ' personCode and birthday are nullable, so Value is read only after the
                        ' null check. A missing birthday leaves DataDiNascita untouched, while
                        ' every other field gets an explicit default.
                        If Not IsNothing(PersonaWS.personCode) Then PersonaRisultato.Codice = PersonaWS.personCode.Value Else PersonaRisultato.Codice = ""
                        If Not IsNothing(PersonaWS.birthday) Then PersonaRisultato.DataDiNascita = PersonaWS.birthday.Value

                        ' Aziende is assigned only when the person has companies. Otherwise it
                        ' stays as a new CLSFW_PersonaRisultato leaves it.
                        If Not IsNothing(PersonaWS.companies) Then
                            Dim AziendaArrayList As New ArrayList
                            For Each Azienda As company In PersonaWS.companies
                                Dim AziendaRisultato As New CLSFW_AziendaRisultato
                                If Not IsNothing(Azienda.active) Then
                                    AziendaRisultato.Attiva = Azienda.active.Value
                                Else
                                    AziendaRisultato.Attiva = False
                                End If
                                If Not IsNothing(Azienda.fiscalCode) Then AziendaRisultato.CodiceFiscale = Azienda.fiscalCode Else AziendaRisultato.CodiceFiscale = ""
                                If Not IsNothing(Azienda.legalForm) Then AziendaRisultato.CodiceFormaLegale = Azienda.legalForm Else AziendaRisultato.CodiceFormaLegale = ""
                                If Not IsNothing(Azienda.istatCode) Then AziendaRisultato.CodiceIstat = Azienda.istatCode Else AziendaRisultato.CodiceIstat = ""
                                ' Missing dates become Date.MinValue, so a company with no cease
                                ' date reads as 01/01/0001 and callers can test for that value.
                                If Not IsNothing(Azienda.ceaseDate) Then AziendaRisultato.DataCessazione = Azienda.ceaseDate.Value Else AziendaRisultato.DataCessazione = Date.MinValue
                                If Not IsNothing(Azienda.registrationDate) Then AziendaRisultato.DataRegistrazione = Azienda.registrationDate.Value Else AziendaRisultato.DataRegistrazione = Date.MinValue
                                If Not IsNothing(Azienda.name) Then AziendaRisultato.Nome = Azienda.name Else AziendaRisultato.Nome = ""
                                If Not IsNothing(Azienda.reaNumber) Then AziendaRisultato.NumeroREA = Azienda.reaNumber.Value Else AziendaRisultato.NumeroREA = ""
                                If Not IsNothing(Azienda.vatNumber) Then AziendaRisultato.PartitaIva = Azienda.vatNumber Else AziendaRisultato.PartitaIva = ""
                                If Not IsNothing(Azienda.reaProvince) Then AziendaRisultato.ProvinciaREA = Azienda.reaProvince Else AziendaRisultato.ProvinciaREA = ""
                                Dim IndirizzoArraylist As New ArrayList
                                ' For Each needs addresses to be non-null. A null array raises an
                                ' exception, which the general catch below reports as "98", and
                                ' the whole search returns Nothing.
                                For Each WSIndirizzo As address In Azienda.addresses
                                    Dim Indirizzo As New CLSFW_Indirizzo
                                    If Not IsNothing(WSIndirizzo.zipCode) Then Indirizzo.Cap = WSIndirizzo.zipCode Else Indirizzo.Cap = ""
                                    If Not IsNothing(WSIndirizzo.town) Then Indirizzo.Citta = WSIndirizzo.town Else Indirizzo.Citta = ""
                                    If Not IsNothing(WSIndirizzo.hamlet) Then Indirizzo.Frazione = WSIndirizzo.hamlet Else Indirizzo.Frazione = ""
                                    If Not IsNothing(WSIndirizzo.registeredOffice) Then Indirizzo.IsIndirizzoLegale = WSIndirizzo.registeredOffice Else Indirizzo.IsIndirizzoLegale = False
                                    If Not IsNothing(WSIndirizzo.province) Then Indirizzo.Provincia = WSIndirizzo.province Else Indirizzo.Provincia = ""
                                    If Not IsNothing(WSIndirizzo.country) Then Indirizzo.Stato = WSIndirizzo.country Else Indirizzo.Stato = ""
                                    If Not IsNothing(WSIndirizzo.street) Then Indirizzo.Via = WSIndirizzo.street Else Indirizzo.Via = ""
                                    IndirizzoArraylist.Add(Indirizzo)
                                Next
                                AziendaRisultato.Indirizzi = New CLSFW_IndirizzoColl
                                ' Each company gets its own new address collection, filled from
                                ' the list built just above.
                                AziendaRisultato.Indirizzi.Bind(IndirizzoArraylist)
                                AziendaArrayList.Add(AziendaRisultato)
                            Next
                            PersonaRisultato.Aziende = New CLSFW_AziendaRisultatoColl
                            PersonaRisultato.Aziende.Bind(AziendaArrayList)
                        End If
                        PersonaRisultatoArrayList.Add(PersonaRisultato)
                    Next
                    Dim PersonaRisultatoColl As New CLSFW_PersonaRisultatoColl
                    PersonaRisultatoColl.Bind(PersonaRisultatoArrayList)
                    Return PersonaRisultatoColl
                Else
                    Return Nothing
                End If
            End If
        Catch Eccezione As System.Net.WebException
            ' Network failures map by status: Timeout gives "99", ProtocolError (an HTTP error
            ' reply) gives "97", and any other status gives "98".
            Select Case Eccezione.Status
                Case WebExceptionStatus.Timeout
                    Me.ErrorCode = CStr(99)
                Case WebExceptionStatus.ProtocolError
                    Me.ErrorCode = CStr(97)

                Case Else
                    Me.ErrorCode = CStr(98)
            End Select
            Return Nothing
        Catch Eccezione As Exception
            ' Any other exception, including one raised while mapping the reply, is reported as
            ' "98".
            Me.ErrorCode = CStr(98)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Sends the same request as CercaPersona but accepts only a single match. It returns a
    ''' CLSFW_Persona bound to the raw service person, whose ObjectRef ListaProdottiPersona and
    ''' AcquistaProdottoPersona later cast back to the service type.
    ''' </summary>
    Public Function CercaPersona3S() As CLSFW_Persona Implements DrameliaWS_.CercaPersona3S
        Me.threeSteps = New ThreeStepWS()
        SPersonParameters = New searchPersonParameters
        SPerson = New searchPerson
        Me.threeSteps.Credentials = New NetworkCredential(Me.mUsername, Me.mPassword)
        Me.threeSteps.Url = Me.mAddress
        If Not IsNothing(Me.PersonParameters.Nome) And Me.PersonParameters.Nome <> "" Then SPersonParameters.name = Me.PersonParameters.Nome
        If Not IsNothing(Me.PersonParameters.Cognome) And Me.PersonParameters.Cognome <> "" Then SPersonParameters.surname = Me.PersonParameters.Cognome
        If IsDate(Me.PersonParameters.DataDiNascita) And Me.PersonParameters.DataDiNascita <> "12:00:00 AM" Then SPersonParameters.birthday = Me.PersonParameters.DataDiNascita
        If Not IsNothing(Me.PersonParameters.Citta) And Me.PersonParameters.Citta <> "" Then SPersonParameters.cityOfResidence = Me.PersonParameters.Citta
        If Not IsNothing(Me.PersonParameters.CodiceFiscale) And Me.PersonParameters.CodiceFiscale <> "" Then SPersonParameters.fiscalCode = Me.PersonParameters.CodiceFiscale
        If Not IsNothing(Me.PersonParameters.Provincia) And Me.PersonParameters.Provincia <> "" Then SPersonParameters.provinceOfResidence = Me.PersonParameters.Provincia
        SPerson.arg0 = SPersonParameters
        Me.threeSteps.Timeout = Me.mTimeout
        Try
            ' Only WebException is caught in this method. Any other exception, for example from a
            ' null response part, reaches the caller with ErrorCode unchanged.
            SPersonResponse = Me.threeSteps.searchPerson(SPerson)
            Dim EError As New [error]
            EError = SPersonResponse.personSearchResult.error
            If Not IsNothing(EError) Then
                Me.ErrorCode = CType(EError.errorType.Value, Integer)
                Return Nothing
            Else
                If Not IsNothing(SPersonResponse.personSearchResult.persons) Then
                    ' Exactly one person is required. With 3 matches, or with an empty array,
                    ' ErrorCode becomes "90" and the result is Nothing. A missing persons array
                    ' returns Nothing without a code.
                    If SPersonResponse.personSearchResult.persons.Length = 1 Then
                        Dim PersonaWS As person
                        PersonaWS = SPersonResponse.personSearchResult.persons(0)
                        Dim WSPerson As New CLSFW_Persona
                        WSPerson.Bind(PersonaWS)
                        Return WSPerson
                    Else
                        'CASO DI UN RISULTATO NON UNIVOCO
                        Me.ErrorCode = "90"
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        Catch Eccezione As System.Net.WebException
            Select Case Eccezione.Status
                Case WebExceptionStatus.Timeout
                    Me.ErrorCode = "99"
                Case WebExceptionStatus.ProtocolError
                    Me.ErrorCode = "97"

                Case Else
                    Me.ErrorCode = "98"
            End Select
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Searches companies from CompanyParameters and reduces the result to one CLSFW_Azienda.
    ''' AcquistaProdotto uses it as its first step, and the returned object's ObjectRef is later
    ''' cast to the service company type.
    ''' </summary>
    Public Function CercaAzienda3S() As CLSFW_Azienda Implements DrameliaWS_.CercaAzienda3S
        Me.threeSteps = New ThreeStepWS()
        SCompanyParameters = New searchCompanyParameters
        SCompany = New searchCompany
        SCompanyResponse = New searchCompanyResponse
        Me.threeSteps.Credentials = New NetworkCredential(Me.mUsername, Me.mPassword)
        Me.threeSteps.Url = Me.mAddress
        If Not IsNothing(Me.CompanyParameters.Citta) And Me.CompanyParameters.Citta <> "" Then SCompanyParameters.city = Me.CompanyParameters.Citta
        If Not IsNothing(Me.CompanyParameters.Denominazione) And Me.CompanyParameters.Denominazione <> "" Then SCompanyParameters.companyName = Me.CompanyParameters.Denominazione
        If Not IsNothing(Me.CompanyParameters.CodiceFiscale) And Me.CompanyParameters.CodiceFiscale <> "" Then SCompanyParameters.fiscalCode = Me.CompanyParameters.CodiceFiscale
        If Not IsNothing(Me.CompanyParameters.Provincia) And Me.CompanyParameters.Provincia <> "" Then SCompanyParameters.province = Me.CompanyParameters.Provincia
        ' RegistrazioneREA is converted with CType before the Try block. Text that is not a
        ' number, such as "12A", raises InvalidCastException in the caller.
        If Not IsNothing(Me.CompanyParameters.RegistrazioneREA) And Me.CompanyParameters.RegistrazioneREA <> "" Then SCompanyParameters.registrationNumber = CType(Me.CompanyParameters.RegistrazioneREA, Integer)
        If Not IsNothing(Me.CompanyParameters.ProvinciaREA) And Me.CompanyParameters.ProvinciaREA <> "" Then SCompanyParameters.registrationProvince = Me.CompanyParameters.ProvinciaREA
        If Not IsNothing(Me.CompanyParameters.PartitaIva) And Me.CompanyParameters.PartitaIva <> "" Then SCompanyParameters.vatNumber = Me.CompanyParameters.PartitaIva

        SCompany.params = SCompanyParameters
        Me.threeSteps.Timeout = Me.mTimeout
        Try
            SCompanyResponse = Me.threeSteps.searchCompany(SCompany)

            Dim EError As New [error]
            EError = SCompanyResponse.searchResult.error
            If Not IsNothing(EError) Then
                Me.ErrorCode = CType(EError.errorType.Value, Integer)
                Return Nothing
            Else
                If Not IsNothing(SCompanyResponse.searchResult.companies) Then
                    ' Selection rules: a single company is returned as is; among several, the
                    ' first active one wins; an empty array, or several with none active, gives
                    ' "90"; no array at all gives "94".
                    If SCompanyResponse.searchResult.companies.Length = 1 Then
                        Dim AziendaWS As company
                        AziendaWS = SCompanyResponse.searchResult.companies(0)
                        Dim WSCompany As New CLSFW_Azienda
                        WSCompany.Bind(AziendaWS)
                        Return WSCompany
                    ElseIf SCompanyResponse.searchResult.companies.Length > 1 Then
                        ' A list of inactive, active, active companies returns the second one.
                        ' VB's If treats an unset nullable active flag as False, so such a company
                        ' is skipped.
                        For Each C As company In SCompanyResponse.searchResult.companies
                            If C.active Then
                                Dim WSCompany As New CLSFW_Azienda
                                WSCompany.Bind(C)
                                Return WSCompany
                            End If
                        Next
                        Me.ErrorCode = "90"
                        Return Nothing
                    Else
                        Me.ErrorCode = "90"
                        Return Nothing
                    End If
                Else
                    ' "94" marks a reply with no companies array, which keeps it apart from "90",
                    ' used for an ambiguous or empty list.
                    Me.ErrorCode = "94"
                    Return Nothing
                End If
            End If
        Catch Eccezione As System.Net.WebException
            Select Case Eccezione.Status
                Case WebExceptionStatus.Timeout
                    Me.ErrorCode = "99"
                Case WebExceptionStatus.ProtocolError
                    Me.ErrorCode = "97"

                Case Else
                    Me.ErrorCode = "98"
            End Select
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Returns every company matching CompanyParameters as a CLSFW_AziendaRisultatoColl, with the
    ''' same field defaults used for companies nested in CercaPersona. The service error,
    ''' missing-array and exception paths behave as in CercaPersona.
    ''' </summary>
    Public Function CercaAzienda() As CLSFW_AziendaRisultatoColl Implements DrameliaWS_.CercaAzienda
        Dim trovatoUno As Boolean = False
        Me.threeSteps = New ThreeStepWS()
        SCompanyParameters = New searchCompanyParameters
        SCompany = New searchCompany
        SCompanyResponse = New searchCompanyResponse
        Me.threeSteps.Credentials = New NetworkCredential(Me.mUsername, Me.mPassword)
        Me.threeSteps.Url = Me.mAddress
        If Not IsNothing(Me.CompanyParameters.Citta) And Me.CompanyParameters.Citta <> "" Then SCompanyParameters.city = Me.CompanyParameters.Citta
        If Not IsNothing(Me.CompanyParameters.Denominazione) And Me.CompanyParameters.Denominazione <> "" Then SCompanyParameters.companyName = Me.CompanyParameters.Denominazione
        If Not IsNothing(Me.CompanyParameters.CodiceFiscale) And Me.CompanyParameters.CodiceFiscale <> "" Then SCompanyParameters.fiscalCode = Me.CompanyParameters.CodiceFiscale
        If Not IsNothing(Me.CompanyParameters.Provincia) And Me.CompanyParameters.Provincia <> "" Then SCompanyParameters.province = Me.CompanyParameters.Provincia
        If Not IsNothing(Me.CompanyParameters.RegistrazioneREA) And Me.CompanyParameters.RegistrazioneREA <> "" Then SCompanyParameters.registrationNumber = CType(Me.CompanyParameters.RegistrazioneREA, Integer)
        If Not IsNothing(Me.CompanyParameters.ProvinciaREA) And Me.CompanyParameters.ProvinciaREA <> "" Then SCompanyParameters.registrationProvince = Me.CompanyParameters.ProvinciaREA
        If Not IsNothing(Me.CompanyParameters.PartitaIva) And Me.CompanyParameters.PartitaIva <> "" Then SCompanyParameters.vatNumber = Me.CompanyParameters.PartitaIva

        SCompany.params = SCompanyParameters
        Me.threeSteps.Timeout = Me.mTimeout
        Try
            SCompanyResponse = Me.threeSteps.searchCompany(SCompany)

            Dim EError As New [error]
            EError = SCompanyResponse.searchResult.error
            If Not IsNothing(EError) Then
                Me.ErrorCode = CType(EError.errorType.Value, Integer)
                Return Nothing
            Else
                Dim AziendaRisultatoArrayList As New ArrayList
                If Not IsNothing(SCompanyResponse.searchResult.companies) Then
                    For Each AziendaWS As company In SCompanyResponse.searchResult.companies
                        Dim AziendaRisultato As New CLSFW_AziendaRisultato
                        If Not IsNothing(AziendaWS.active) Then AziendaRisultato.Attiva = AziendaWS.active.Value Else AziendaRisultato.Attiva = False
                        If Not IsNothing(AziendaWS.fiscalCode) Then AziendaRisultato.CodiceFiscale = AziendaWS.fiscalCode Else AziendaRisultato.CodiceFiscale = ""
                        If Not IsNothing(AziendaWS.legalForm) Then AziendaRisultato.CodiceFormaLegale = AziendaWS.legalForm Else AziendaRisultato.CodiceFormaLegale = ""
                        If Not IsNothing(AziendaWS.istatCode) Then AziendaRisultato.CodiceIstat = AziendaWS.istatCode Else AziendaRisultato.CodiceIstat = ""
                        If Not IsNothing(AziendaWS.ceaseDate) Then AziendaRisultato.DataCessazione = AziendaWS.ceaseDate.Value Else AziendaRisultato.DataCessazione = Date.MinValue
                        If Not IsNothing(AziendaWS.registrationDate) Then AziendaRisultato.DataRegistrazione = AziendaWS.registrationDate.Value Else AziendaRisultato.DataRegistrazione = Date.MinValue
                        If Not IsNothing(AziendaWS.name) Then AziendaRisultato.Nome = AziendaWS.name Else AziendaRisultato.Nome = ""
                        If Not IsNothing(AziendaWS.reaNumber) Then AziendaRisultato.NumeroREA = AziendaWS.reaNumber.Value Else AziendaRisultato.NumeroREA = ""
                        If Not IsNothing(AziendaWS.vatNumber) Then AziendaRisultato.PartitaIva = AziendaWS.vatNumber Else AziendaRisultato.PartitaIva = ""
                        If Not IsNothing(AziendaWS.reaProvince) Then AziendaRisultato.ProvinciaREA = AziendaWS.reaProvince Else AziendaRisultato.ProvinciaREA = ""
                        Dim IndirizzoArraylist As New ArrayList
                        ' As in CercaPersona, a company without an addresses array raises an
                        ' exception here, which becomes "98".
                        For Each WSIndirizzo As address In AziendaWS.addresses
                            Dim Indirizzo As New CLSFW_Indirizzo
                            If Not IsNothing(WSIndirizzo.zipCode) Then Indirizzo.Cap = WSIndirizzo.zipCode Else Indirizzo.Cap = ""
                            If Not IsNothing(WSIndirizzo.town) Then Indirizzo.Citta = WSIndirizzo.town Else Indirizzo.Citta = ""
                            If Not IsNothing(WSIndirizzo.hamlet) Then Indirizzo.Frazione = WSIndirizzo.hamlet Else Indirizzo.Frazione = ""
                            If Not IsNothing(WSIndirizzo.registeredOffice) Then Indirizzo.IsIndirizzoLegale = WSIndirizzo.registeredOffice Else Indirizzo.IsIndirizzoLegale = False
                            If Not IsNothing(WSIndirizzo.province) Then Indirizzo.Provincia = WSIndirizzo.province Else Indirizzo.Provincia = ""
                            If Not IsNothing(WSIndirizzo.country) Then Indirizzo.Stato = WSIndirizzo.country Else Indirizzo.Stato = ""
                            If Not IsNothing(WSIndirizzo.street) Then Indirizzo.Via = WSIndirizzo.street Else Indirizzo.Via = ""
                            IndirizzoArraylist.Add(Indirizzo)
                        Next
                        AziendaRisultato.Indirizzi = New CLSFW_IndirizzoColl
                        AziendaRisultato.Indirizzi.Bind(IndirizzoArraylist)
                        AziendaRisultatoArrayList.Add(AziendaRisultato)
                    Next

                    Dim AziendaRisultatoColl As New CLSFW_AziendaRisultatoColl
                    AziendaRisultatoColl.Bind(AziendaRisultatoArrayList)
                    Return AziendaRisultatoColl
                Else
                    ' No companies array returns Nothing without setting ErrorCode, unlike
                    ' CercaAzienda3S, which uses "94" for the same reply.
                    Return Nothing
                End If
            End If

        Catch Eccezione As System.Net.WebException
            Select Case Eccezione.Status
                Case WebExceptionStatus.Timeout
                    Me.ErrorCode = CStr(99)
                Case WebExceptionStatus.ProtocolError
                    Me.ErrorCode = CStr(97)

                Case Else
                    Me.ErrorCode = CStr(98)
            End Select
            Return Nothing
        Catch Eccezione As Exception
            Me.ErrorCode = CStr(98)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Asks the service for the products available for a person found by CercaPersona3S. A null
    ''' Person returns Nothing without a code. Service errors and exceptions set ErrorCode as in the
    ''' searches.
    ''' </summary>
    Public Function ListaProdottiPersona(ByRef Person As CLSFW_Persona) As CLSFW_ListaProdottiPersona Implements DrameliaWS_.ListaProdottiPersona
        Me.threeSteps = New ThreeStepWS()
        If Not Person Is Nothing Then
            Me.threeSteps.Credentials = New NetworkCredential(Me.mUsername, Me.mPassword)
            ' Fixed at 20000 ms (20 seconds), whatever the Timeout property holds.
            Me.threeSteps.Timeout = 20000
            Me.threeSteps.Url = Me.mAddress
            SRetrievePersonProducts = New retrievePersonProducts
            SRetrievePersonProductResponse = New retrievePersonProductsResponse

            ' ObjectRef must hold a service person object. Anything else makes CType throw, and
            ' the general catch reports that as "98" only if it happens inside the Try; here it is
            ' outside, so it reaches the caller.
            SRetrievePersonProducts.person = CType(Person.ObjectRef, person)

            Try
                SRetrievePersonProductResponse = Me.threeSteps.retrievePersonProducts(SRetrievePersonProducts)
                Dim EError As New [error]
                EError = SRetrievePersonProductResponse.personProducts.error
                If Not IsNothing(EError) Then
                    Me.ErrorCode = CType(EError.errorType.Value, Integer)
                    Return Nothing
                Else
                    Dim ListaProdottiAziendaColl As New CLSFW_ListaProdottiPersona
                    ' The whole personProducts result, already checked for an error, is handed to
                    ' the wrapper to build its product list.
                    ListaProdottiAziendaColl.Bind(SRetrievePersonProductResponse.personProducts)
                    Return ListaProdottiAziendaColl
                End If
            Catch Eccezione As System.Net.WebException
                Select Case Eccezione.Status
                    Case WebExceptionStatus.Timeout
                        Me.ErrorCode = CStr(99)
                    Case WebExceptionStatus.ProtocolError
                        Me.ErrorCode = CStr(97)

                    Case Else
                        Me.ErrorCode = CStr(98)
                End Select
                Return Nothing
            Catch Eccezione As Exception
                Me.ErrorCode = CStr(98)
                Return Nothing
            End Try
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' The company counterpart of ListaProdottiPersona, with the same fixed 20000 ms timeout and
    ''' error mapping. AcquistaProdotto calls it and reads both the products and the company from
    ''' the returned list.
    ''' </summary>
    Public Function ListaProdottiAzienda(ByRef Company As CLSFW_Azienda) As CLSFW_ListaProdottiAzienda Implements DrameliaWS_.ListaProdottiAzienda
        Me.threeSteps = New ThreeStepWS()
        If Not Company Is Nothing Then
            Me.threeSteps.Credentials = New NetworkCredential(Me.mUsername, Me.mPassword)
            Me.threeSteps.Timeout = 20000
            Me.threeSteps.Url = Me.mAddress
            SRetrieveCompanyProducts = New retrieveCompanyProducts
            SRetrieveCompanyProductsResponse = New retrieveCompanyProductsResponse

            ' The cast happens outside the Try, so a Company whose ObjectRef is not a service
            ' company throws to the caller.
            SRetrieveCompanyProducts.company = CType(Company.ObjectRef, company)

            Try
                SRetrieveCompanyProductsResponse = Me.threeSteps.retrieveCompanyProducts(SRetrieveCompanyProducts)
                Dim EError As New [error]
                EError = SRetrieveCompanyProductsResponse.productListResult.error
                If Not IsNothing(EError) Then
                    Me.ErrorCode = CType(EError.errorType.Value, Integer)
                    Return Nothing
                Else
                    Dim ListaProdottiAziendaColl As New CLSFW_ListaProdottiAzienda
                    ListaProdottiAziendaColl.Bind(SRetrieveCompanyProductsResponse.productListResult)
                    Return ListaProdottiAziendaColl
                End If
            Catch Eccezione As System.Net.WebException
                Select Case Eccezione.Status
                    Case WebExceptionStatus.Timeout
                        Me.ErrorCode = "99"
                    Case WebExceptionStatus.ProtocolError
                        Me.ErrorCode = "97"

                    Case Else
                        Me.ErrorCode = "98"
                End Select
                Return Nothing
            Catch Eccezione As Exception
                Me.ErrorCode = "98"
                Return Nothing
            End Try
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Buys a report for a person with fixed options: Italian language, first available urgency,
    ''' web-and-mail delivery, empty notes and a fixed mailbox. It returns the service request code,
    ''' or 0 when either argument is Nothing.
    ''' </summary>
    Public Function AcquistaProdottoPersona(ByRef Person As CLSFW_Persona, ByRef Product As CLSFW_ProdottoPersona) As Integer Implements DrameliaWS_.AcquistaProdottoPersona
        Me.threeSteps = New ThreeStepWS()
        If Not Person Is Nothing And Not Product Is Nothing Then
            Me.threeSteps.Credentials = New NetworkCredential(Me.mUsername, Me.mPassword)
            Me.threeSteps.Timeout = Me.mTimeout
            Me.threeSteps.Url = Me.mAddress
            SBuyReportParameters = New buyReportParams
            'setto i parametri della persona da interrogare
            SBuyReportParameters.person = DirectCast(Person.ObjectRef, person)
            SBuyReportParameters.product = DirectCast(Product.ObjectRef, product)
            ' Sub-products are read through Product.SottoProdotti.ObjectRef by late binding and
            ' cast to a product array.
            SBuyReportParameters.subProducts = DirectCast(Product.SottoProdotti.ObjectRef.Subproducts, product())
            SBuyReportParameters.language = language.ITALIAN
            ' Always the first entry of PrioritaDisponibili, so the person purchase cannot pick
            ' another urgency.
            SBuyReportParameters.urgency = Product.PrioritaDisponibili.GetValue(0)
            SBuyReportParameters.deliveryChannel = deliveryChannel.WEB_AND_MAIL
            SBuyReportParameters.reason = enquiryReason.WEBSERVICE_REQUEST
            SBuyReportParameters.userNotes = ""
            SBuyReportParameters.mail = "richieste.report@azienda.example"
            SBuyReport = New buyReport
            SBuyReport.buyReportParams = SBuyReportParameters
            ' There is no Try in this method. Any exception from the call, or from reading
            ' buyResult, reaches the caller, and ErrorCode is not set on this path.
            SBuyReportResponse = Me.threeSteps.buyReport(SBuyReport)
            Debug.Print("Codice Richiesta: " & SBuyReportResponse.buyResult.requestCode.ToString & " - Codice Errore: ")
            Return SBuyReportResponse.buyResult.requestCode.Value
        Else
            ' Returning Nothing from an Integer function yields 0.
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Requests the service's professional account data for a company and product in compact form
    ''' and returns the raw response. Nothing is returned when either argument is missing. No error
    ''' mapping or catch is applied, so exceptions reach the caller.
    ''' </summary>
    Public Function GetProfessionalAccount(ByRef Company As CLSFW_Azienda, ByRef Product As CLSFW_ProdottoAzienda) As professionalAccountResponse
        Dim Paresponse As New professionalAccountResponse
        Me.threeSteps = New ThreeStepWS()
        If Not Company Is Nothing And Not Product Is Nothing Then
            Me.threeSteps.Credentials = New NetworkCredential(Me.mUsername, Me.mPassword)
            Me.threeSteps.Timeout = Me.mTimeout
            Me.threeSteps.Url = Me.mAddress
            Dim Paparam As New professionalAccount
            ' compactSpecified marks the optional compact field as present for XML serialization.
            ' Without it the field is left out whatever its value.
            Paparam.compact = True
            Paparam.compactSpecified = True
            Paparam.company = DirectCast(Company.ObjectRef, company)
            Paparam.product = DirectCast(Product.ObjectRef, product)
            Paresponse = Me.threeSteps.professionalAccount(Paparam)
            Return Paresponse
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Buys a report for a company, taking language, urgency, channel, reference, notes and e-mail
    ''' from BuyParameters. It returns the request code as text, "" on a service error, a missing
    ''' reply or a local failure, and Nothing on a network failure. ErrorCode is set on each failing
    ''' path except a missing argument.
    ''' </summary>
    Public Function AcquistaProdottoAzienda(ByRef Company As CLSFW_Azienda, ByRef Product As CLSFW_ProdottoAzienda) As String Implements DrameliaWS_.AcquistaProdottoAzienda
        Dim trovatoLingua As Boolean
        Me.threeSteps = New ThreeStepWS()
        Dim UrgenzaSelezionata As Integer

        If Not Company Is Nothing And Not Product Is Nothing Then
            Me.threeSteps.Credentials = New NetworkCredential(Me.mUsername, Me.mPassword)
            Me.threeSteps.Timeout = Me.mTimeout
            Me.threeSteps.Url = Me.mAddress
            SBuyReportParameters = New buyReportParams
            SBuyReportParameters.company = DirectCast(Company.ObjectRef, company)
            SBuyReportParameters.product = DirectCast(Product.ObjectRef, product)

            ' Linear search of LingueDisponibili for the requested language. Asking for INGLESE on
            ' a product that offers only ITALIANO finds nothing, so Italian is sent.
            For i As Integer = 0 To Product.LingueDisponibili.RowCount - 1
                If Me.BuyParameters.Lingua = Product.LingueDisponibili.GetValue(i) Then
                    trovatoLingua = True
                    Exit For
                End If
            Next
            ' A language found in the list but not one of the four cases leaves the language field
            ' at its default.
            If trovatoLingua Then
                Select Case Me.BuyParameters.Lingua
                    Case BradeFen.Lingua.ITALIANO
                        SBuyReportParameters.language = language.ITALIAN
                    Case BradeFen.Lingua.INGLESE
                        SBuyReportParameters.language = language.ENGLISH
                    Case BradeFen.Lingua.FRANCESE
                        SBuyReportParameters.language = language.FRENCH
                    Case BradeFen.Lingua.TEDESCO
                        SBuyReportParameters.language = language.GERMAN
                End Select
            Else
                SBuyReportParameters.language = language.ITALIAN
            End If

            ' NORMALE picks the first priority and MASSIMA the last. With 3 priorities MASSIMA
            ' takes index 2. Any other value keeps index 0.
            UrgenzaSelezionata = 0
            Select Case Me.BuyParameters.Urgenza
                Case BradeFen.Urgenza.NORMALE
                    UrgenzaSelezionata = 0
                Case BradeFen.Urgenza.MASSIMA
                    UrgenzaSelezionata = Product.PrioritaDisponibili.RowCount - 1
            End Select
            SBuyReportParameters.urgency = Product.PrioritaDisponibili.GetValue(UrgenzaSelezionata)

            ' A channel not matched here leaves deliveryChannel at its default.
            Select Case Me.BuyParameters.Canale
                Case BradeFen.Canale.WEB
                    SBuyReportParameters.deliveryChannel = deliveryChannel.WEB
                Case BradeFen.Canale.WEB_MAIL
                    SBuyReportParameters.deliveryChannel = deliveryChannel.WEB_AND_MAIL
                Case BradeFen.Canale.MAIL
                    SBuyReportParameters.deliveryChannel = deliveryChannel.MAIL
            End Select

            SBuyReportParameters.subProducts = DirectCast(Product.SottoProdotti.ObjectRef.subProducts, product())

            SBuyReportParameters.reason = enquiryReason.WEBSERVICE_REQUEST
            SBuyReportParameters.userReference = Me.BuyParameters.RifUtente
            SBuyReportParameters.userNotes = Me.BuyParameters.Note
            SBuyReportParameters.mail = Me.BuyParameters.Email

            SBuyReport = New buyReport
            SBuyReport.buyReportParams = SBuyReportParameters
            Try
                SBuyReportResponse = Me.threeSteps.buyReport(SBuyReport)
                ' Success requires a buyResult with no error object. A service error stores its
                ' errorType value as ErrorCode and returns "". A reply without buyResult gives
                ' "98" and "".
                If SBuyReportResponse.buyResult IsNot Nothing AndAlso SBuyReportResponse.buyResult.error Is Nothing Then
                    Return SBuyReportResponse.buyResult.requestCode.Value
                ElseIf SBuyReportResponse.buyResult IsNot Nothing Then
                    ' Response dovrebbe contenere l'informazione relativa all'errore
                    Me.ErrorCode = CType(SBuyReportResponse.buyResult.error.errorType.Value, Integer)
                    Return ""
                Else
                    Me.ErrorCode = "98"
                    Return ""
                End If
            Catch Eccezione As System.Net.WebException
                Select Case Eccezione.Status
                    Case WebExceptionStatus.Timeout
                        Me.ErrorCode = "99"
                    Case WebExceptionStatus.ProtocolError
                        Me.ErrorCode = "97"
                    Case Else
                        Me.ErrorCode = "98"
                End Select
                ' Network failures return Nothing, while the other failure paths return "", so
                ' callers that test only for "" see a different value here.
                Return Nothing
            Catch Eccezione As Exception
                ' Here a non-network exception is reported as 98, like the other failures.
                Me.ErrorCode = "98"
                Debug.Print("Eccezione: " & Eccezione.Message)
                Return ""
            Finally
                ' Finally disposes the proxy after every outcome, including the returns inside
                ' Try. This is safe for later calls because each operation creates a new one.
                Me.threeSteps.Dispose()
            End Try

        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Buys a company report for the financial-statement period given by AccountLapse and returns
    ''' the request code as Long. Any missing argument, missing reply or exception yields 0 and
    ''' leaves ErrorCode untouched. Urgency is the closest available value rather than first or
    ''' last.
    ''' </summary>
    Public Function AcquistaBilancioAzienda(ByRef Company As CLSFW_Azienda, ByRef Product As CLSFW_ProdottoAzienda, ByRef AccountLapse As accountLapse) As Long
        Dim trovatoLingua As Boolean
        Me.threeSteps = New ThreeStepWS()
        Dim i, l As Integer
        Dim UrgenzaSelezionata As Integer

        If Not Company Is Nothing And Not Product Is Nothing And Not AccountLapse Is Nothing Then
            Me.threeSteps.Credentials = New NetworkCredential(Me.mUsername, Me.mPassword)
            Me.threeSteps.Timeout = Me.mTimeout
            Me.threeSteps.Url = Me.mAddress
            SBuyReportParameters = New buyReportParams
            SBuyReportParameters.company = DirectCast(Company.ObjectRef, company)
            SBuyReportParameters.product = DirectCast(Product.ObjectRef, product)
            ' The period travels inside a new professionalProduct attached to the purchase
            ' parameters.
            SBuyReportParameters.professionalProduct = New professionalProduct
            SBuyReportParameters.professionalProduct.accountLapse = AccountLapse

            For i = 0 To Product.LingueDisponibili.RowCount - 1
                If Me.BuyParameters.Lingua = Product.LingueDisponibili.GetValue(i) Then
                    trovatoLingua = True
                    Exit For
                End If
            Next
            If trovatoLingua Then
                Select Case Me.BuyParameters.Lingua
                    Case BradeFen.Lingua.ITALIANO
                        SBuyReportParameters.language = language.ITALIAN
                    Case BradeFen.Lingua.INGLESE
                        SBuyReportParameters.language = language.ENGLISH
                    Case BradeFen.Lingua.FRANCESE
                        SBuyReportParameters.language = language.FRENCH
                    Case BradeFen.Lingua.TEDESCO
                        SBuyReportParameters.language = language.GERMAN
                End Select
            Else
                SBuyReportParameters.language = language.ITALIAN
            End If

            UrgenzaSelezionata = 0
            ' Picks the priority closest to BuyParameters.Urgenza, with earlier entries winning
            ' ties. For priorities 1, 3, 5 and a request of 4: index 0 gives distance 3, index 1
            ' gives 1, index 2 also gives 1 but is not smaller, so 3 is chosen. An exact match
            ' stops the loop. If every distance is 100 or more, index 0 is kept.
            Dim iMin As Integer = 100
            For i = 0 To Product.PrioritaDisponibili.RowCount - 1
                l = Math.Abs(Me.BuyParameters.Urgenza - Product.PrioritaDisponibili.GetValue(i))
                Select Case l
                    Case 0
                        UrgenzaSelezionata = i
                        Exit For
                    Case Is < iMin
                        iMin = l
                        UrgenzaSelezionata = i
                End Select

            Next
            SBuyReportParameters.urgency = Product.PrioritaDisponibili.GetValue(UrgenzaSelezionata)

            Select Case Me.BuyParameters.Canale
                Case BradeFen.Canale.WEB
                    SBuyReportParameters.deliveryChannel = deliveryChannel.WEB
                Case BradeFen.Canale.WEB_MAIL
                    SBuyReportParameters.deliveryChannel = deliveryChannel.WEB_AND_MAIL
                Case BradeFen.Canale.MAIL
                    SBuyReportParameters.deliveryChannel = deliveryChannel.MAIL
            End Select

            SBuyReportParameters.subProducts = DirectCast(Product.SottoProdotti.ObjectRef.subProducts, product())

            SBuyReportParameters.reason = enquiryReason.WEBSERVICE_REQUEST
            SBuyReportParameters.userReference = Me.BuyParameters.RifUtente
            SBuyReportParameters.userNotes = Me.BuyParameters.Note
            SBuyReportParameters.mail = Me.BuyParameters.Email

            SBuyReport = New buyReport
            SBuyReport.buyReportParams = SBuyReportParameters
            Try
                SBuyReportResponse = Me.threeSteps.buyReport(SBuyReport)
                If SBuyReportResponse.buyResult IsNot Nothing Then
                    ' The error object of buyResult is not examined, so a service error still
                    ' returns requestCode.Value; no buyResult returns 0.
                    Return SBuyReportResponse.buyResult.requestCode.Value
                Else
                    Return Nothing
                End If
            Catch Eccezione As Exception
                ' Every exception returns 0. The message goes only to debug output, since
                ' Debug.Print runs only in builds with DEBUG defined.
                Debug.Print("Eccezione: " & Eccezione.Message)
                Return Nothing
            Finally
                Me.threeSteps.Dispose()

            End Try
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Runs the full purchase flow from CompanyParameters and BuyParameters and returns the request
    ''' code, or "" on any failure. The company used is stored in Company.
    ''' </summary>
    Public Function AcquistaProdotto() As String Implements DrameliaWS_.AcquistaProdotto
        ' ErrorCode is cleared first, so any code present afterwards comes from this run. A ""
        ' result with an empty code means one of the parameter objects was missing.
        Me.ErrorCode = ""

        If Not (Me.CompanyParameters Is Nothing) And Not (Me.BuyParameters Is Nothing) Then
            Dim Azienda As New CLSFW_Azienda
            ' The new instance is replaced by the search result. If the search fails, ErrorCode
            ' already holds the search's code ("90", "94", a service value or a network code).
            Azienda = Me.CercaAzienda3S
            If Not Azienda Is Nothing Then
                Dim ListaProdottiAzienda As New CLSFW_ListaProdottiAzienda
                Dim Prodotto As New CLSFW_ProdottoAzienda
                ListaProdottiAzienda = Me.ListaProdottiAzienda(Azienda)
                If Not ListaProdottiAzienda Is Nothing Then
                    ' Products are matched on Codice against BuyParameters.CodiceProdotto, and the
                    ' first match wins.
                    For i As Integer = 0 To ListaProdottiAzienda.RowCountProdotti - 1
                        If ListaProdottiAzienda.ProdottiAzienda.GetValue(i).Codice = Me.BuyParameters.CodiceProdotto Then
                            Prodotto = ListaProdottiAzienda.ProdottiAzienda.GetValue(i)
                            ' On a match, the company is replaced by the one held in the product
                            ' list, and that company is what gets purchased and stored.
                            Azienda = ListaProdottiAzienda.GetValueAzienda
                            Exit For
                        End If
                    Next
                    ' When no code matched, Prodotto is still the instance created above, and this
                    ' ObjectRef test decides between buying and error "93".
                    If Not Prodotto.ObjectRef Is Nothing Then
                        Dim RichiestaCreditreport As String = Me.AcquistaProdottoAzienda(Azienda, Prodotto)
                        ' Company is set after the purchase attempt whatever its outcome.
                        ' ErrorCode then carries any purchase failure.
                        Me.Company = Azienda
                        Return RichiestaCreditreport
                    Else
                        Me.ErrorCode = "93"
                        Return ""
                    End If
                Else
                    ' "95" marks a failed product listing. ListaProdottiAzienda has already
                    ' written its own code, which this value overwrites.
                    Me.ErrorCode = "95"
                    Return ""
                End If
            Else
                Return ""
            End If
        Else
            Return ""
        End If
    End Function

#End Region

#Region "Parametri"
    ''' <summary>
    ''' Search criteria for the person searches. Setting Nothing here makes the next person search
    ''' throw.
    ''' </summary>
    Public Property PersonParameters() As CLSFW_PersonaParametri Implements DrameliaWS_.PersonParameters
        Get
            Return Me.mPersonParameters
        End Get
        Set(ByVal Value As CLSFW_PersonaParametri)
            mPersonParameters = Value
        End Set
    End Property
    Public Property CompanyParameters() As CLSFW_AziendaParametri Implements DrameliaWS_.CompanyParameters
        Get
            Return Me.mCompanyParameters
        End Get
        Set(ByVal Value As CLSFW_AziendaParametri)
            mCompanyParameters = Value
        End Set
    End Property
    Public Property BuyParameters() As CLSFW_ParametriAcquisto Implements DrameliaWS_.BuyParameters
        Get
            Return Me.mBuyParameters
        End Get
        Set(ByVal Value As CLSFW_ParametriAcquisto)
            mBuyParameters = Value
        End Set
    End Property

#End Region

#Region "Gestione Timeout"
    ''' <summary>
    ''' The setter takes seconds and stores milliseconds, while the getter returns the stored value.
    ''' Setting 30 therefore reads back as 30000, and assigning a value read back multiplies it
    ''' again.
    ''' </summary>
    Public Property Timeout() As Integer Implements DrameliaWS_.Timeout
        Get
            Return mTimeout
        End Get
        Set(ByVal Value As Integer)
            'rendo divisibile il timeout per 1000 (che considero come unità di misura base espressa in secondi)
            Me.mTimeout = Value * 1000
        End Set

    End Property

#End Region

#Region "Società e rapporti di fido - Gestione Errori"
    ''' <summary>
    ''' Read after a call that returned Nothing, "" or 0 to learn why. It holds text even when set
    ''' from an integer, since VB converts the value on assignment.
    ''' </summary>
    Public Property ErrorCode() As String Implements DrameliaWS_.ErrorCode
        Get
            Return mErrorCode
        End Get
        Set(ByVal Value As String)
            mErrorCode = Value
        End Set
    End Property

#End Region

#Region "Proprietà REA, Parametri Azienda, Azienda"

    ''' <summary>
    ''' Request and response objects live in fields rather than locals, so each call overwrites
    ''' them. Concurrent calls on one instance would overwrite each other's requests.
    ''' </summary>
    Private Property SPersonParameters As searchPersonParameters
    Private Property SCompanyParameters As searchCompanyParameters
    Private SPerson As searchPerson
    Private SCompany As searchCompany
    Private SPersonResponse As searchPersonResponse
    Private SCompanyResponse As searchCompanyResponse
    ''' <summary>
    ''' Backs the ThreeStep property only. Every operation here uses the threeSteps field, so a
    ''' proxy assigned through ThreeStep is not used by these calls.
    ''' </summary>
    Private TreStep As ThreeStepWS

    ''' <summary>
    ''' Written by AcquistaProdotto with the company it tried to buy for, and exposed through
    ''' Company.
    ''' </summary>
    Private mCompany As CLSFW_Azienda

    Private SRetrieveCompanyProducts As retrieveCompanyProducts
    Private SRetrieveCompanyProductsResponse As retrieveCompanyProductsResponse
    Private SRetrievePersonProducts As retrievePersonProducts
    Private SRetrievePersonProductResponse As retrievePersonProductsResponse
    Private SBuyReportParameters As buyReportParams
    Private SBuyReport As buyReport
    Private SBuyReportResponse As buyReportResponse


    ''' <summary>
    ''' Nothing is initialised, so Timeout is 0 and all parameter objects are Nothing until the
    ''' caller sets them.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Property Company() As CLSFW_Azienda Implements DrameliaWS_.Company
        Get
            Return mCompany
        End Get
        Set(ByVal Value As CLSFW_Azienda)
            mCompany = Value
        End Set
    End Property

    Public Property ThreeStep() As ThreeStepWS Implements DrameliaWS_.ThreeStep
        Get
            Return TreStep
        End Get
        Set(ByVal Value As ThreeStepWS)
            TreStep = Value
        End Set
    End Property


#End Region

    Private mclsXmlParser As CLSFW_DrameliaXmlParser


End Class
End Namespace

' Declares the contracts through which person and company searches, product listings, purchases,
' report retrieval and XML tag parsing are offered, several of them as dispatch-only COM
' interfaces for late-bound callers. Parameter interfaces such as CLSFW_PersonaParametri_,
' CLSFW_AziendaParametri_ and CLSFW_ParametriAcquisto_ carry a request's inputs, while result and
' collection interfaces carry what comes back. Several collection interfaces share one pattern:
' items are written by integer position or string key through SetValue and SetValueByName, and
' counted by RowCount. DrameliaWS_ ties these together, holding credentials, address, timeout and
' parameter objects as properties and returning the result types from its search and purchase
' functions.
Imports System.Runtime.InteropServices

''' <summary>
''' With InterfaceIsIDispatch, COM clients can reach these members only late-bound, by name through
''' IDispatch, so no client depends on a vtable layout for this interface.
''' </summary>
<InterfaceType(ComInterfaceType.InterfaceIsIDispatch)> _
Public Interface CLSFW_PersonaParametri_
    Property Nome() As String
    Property Cognome() As String
    Property CodiceFiscale() As String
    ''' <summary>
    ''' Date is a value type, so this property cannot report a missing birth date as Nothing; an
    ''' unknown date has to travel as some agreed Date value.
    ''' </summary>
    Property DataDiNascita() As Date

    Property Citta() As String
    Property Provincia() As String
End Interface

<InterfaceType(ComInterfaceType.InterfaceIsIDispatch)> _
Public Interface CLSFW_AziendaParametri_
    ''' <summary>
    ''' These inputs have counterparts among the searchCompanyParameters fields of the web service
    ''' types, such as vatNumber, fiscalCode, companyName, city and province.
    ''' </summary>
    Property PartitaIva() As String
    Property CodiceFiscale() As String
    Property Denominazione() As String

    Property Citta() As String
    Property Provincia() As String
    Property RegistrazioneREA() As String
    Property ProvinciaREA() As String
End Interface

<InterfaceType(ComInterfaceType.InterfaceIsIDispatch)> _
Public Interface CLSFW_Azienda_
    ''' <summary>
    ''' Unlike CLSFW_AziendaRisultato_, this record has a CodiceAzienda and no address collection;
    ''' it is the single-company type returned by CercaAzienda3S and passed to ListaProdottiAzienda
    ''' and AcquistaProdottoAzienda.
    ''' </summary>
    Property CodiceAzienda() As String
    Property Nome() As String
    Property ProvinciaREA() As String
    Property NumeroREA() As String
    Property PartitaIva() As String
    Property CodiceFiscale() As String
    Property Attiva() As Boolean
    Property DataRegistrazione() As Date
    Property CodiceFormaLegale() As String
    Property CodiceIstat() As String
    ''' <summary>
    ''' As with the birth date, a company with no cessation cannot hold Nothing here because Date is
    ''' a value type, so readers need an agreed value for "not ceased".
    ''' </summary>
    Property DataCessazione() As Date
End Interface

''' <summary>
''' When exposed to COM, an interface without an InterfaceType attribute takes the default dual
''' kind, whose vtable follows declaration order; inserting or reordering members shifts slots for
''' early-bound COM clients, unlike the IDispatch-only interfaces in this file.
''' </summary>
Public Interface CLSFW_Persona_
    Property CodicePersona() As String
    Property Nome() As String
    Property Cognome() As String
    Property CodiceFiscale() As String

    Property CittaResidenza() As String
    Property ProvinciaResidenza() As String
    Property DataNascita() As Date
    Property CittaNascita() As String
    Property Sesso() As String
End Interface

Public Interface CLSFW_Persone_
    ''' <summary>
    ''' SetValue writes an item by integer position and SetValueByName by string key; value is typed
    ''' Object, so the compiler accepts any argument and a type mismatch can only be caught by the
    ''' implementation at run time.
    ''' </summary>
    Sub SetValue(ByVal index As Integer, ByVal value As Object)
    Sub SetValueByName(ByVal index As String, ByVal value As Object)
    ReadOnly Property RowCount() As Integer
    ''' <summary>
    ''' GetError is the only error-text member among the collection interfaces here, letting a
    ''' caller read a failure message alongside RowCount.
    ''' </summary>
    ReadOnly Property GetError() As String
End Interface

Public Interface CLSFW_Indirizzo_
    Property Via() As String
    Property Provincia() As String
    Property Citta() As String
    Property Frazione() As String
    Property Stato() As String
    Property Cap() As String
    Property IsIndirizzoLegale() As Boolean
End Interface

Public Interface CLSFW_IndirizzoColl_
    ''' <summary>
    ''' A parameterized read-only property: reading is by string key only, returning one
    ''' CLSFW_Indirizzo, while writing goes through SetValue or SetValueByName; this interface has
    ''' no integer-indexed read.
    ''' </summary>
    ReadOnly Property GetValueByName(ByVal index As String) As CLSFW_Indirizzo
    Sub SetValue(ByVal index As Integer, ByVal value As Object)
    Sub SetValueByName(ByVal index As String, ByVal value As Object)

    ReadOnly Property RowCount() As Integer

End Interface

Public Interface CLSFW_AziendaRisultatoColl_
    ReadOnly Property GetValueByName(ByVal index As String) As CLSFW_AziendaRisultato
    Sub SetValue(ByVal index As Integer, ByVal value As Object)
    Sub SetValueByName(ByVal index As String, ByVal value As Object)

    ReadOnly Property RowCount() As Integer
End Interface

<InterfaceType(ComInterfaceType.InterfaceIsIDispatch)> _
Public Interface CLSFW_AziendaRisultato_
    Property Nome() As String
    Property ProvinciaREA() As String
    Property NumeroREA() As String
    Property PartitaIva() As String
    Property CodiceFiscale() As String
    Property Attiva() As Boolean
    Property DataRegistrazione() As Date
    Property CodiceFormaLegale() As String
    Property CodiceIstat() As String
    Property DataCessazione() As Date
    ''' <summary>
    ''' Each company result carries its own address collection, so results nest rather than forming
    ''' a flat list.
    ''' </summary>
    Property Indirizzi() As CLSFW_IndirizzoColl
End Interface

Public Interface CLSFW_PersonaRisultatoColl_
    ReadOnly Property GetValueByName(ByVal index As String) As CLSFW_PersonaRisultato
    Sub SetValue(ByVal index As Integer, ByVal value As Object)
    Sub SetValueByName(ByVal index As String, ByVal value As Object)

    ReadOnly Property RowCount() As Integer
End Interface

Public Interface CLSFW_PersonaRisultato_
    Property Nome() As String
    Property Cognome() As String
    Property CodiceFiscale() As String
    Property DataDiNascita() As Date
    Property CittaResidenza() As String
    Property ProvinciaResidenza() As String
    Property CittaNascita() As String
    Property Sesso() As String
    Property Codice() As String
    Property Indirizzo() As String

    ''' <summary>
    ''' Aziende and Indirizzi make a person result the root of a small tree: a company collection
    ''' whose items each hold addresses, plus the person's own address collection.
    ''' </summary>
    Property Aziende() As CLSFW_AziendaRisultatoColl
    Property Indirizzi() As CLSFW_IndirizzoColl
End Interface

Public Interface CLSFW_LingueDisponibili_
    ''' <summary>
    ''' Only a count is exposed; item access is not part of this interface, so a caller holding the
    ''' object through this type alone cannot read the entries.
    ''' </summary>
    ReadOnly Property RowCount() As Integer
End Interface

Public Interface CLSFW_PrioritaDisponibili_
    ReadOnly Property RowCount() As Integer
End Interface

Public Interface CLSFW_SottoProdotto_
    Property Nome() As String
    Property Codice() As String
End Interface

Public Interface CLSFW_ListaSottoProdotti_
    Sub SetValue(ByVal index As Integer, ByVal value As Object)
    Sub SetValueByName(ByVal index As String, ByVal value As Object)

    ReadOnly Property RowCount() As Integer
End Interface

Public Interface CLSFW_ProdottoAzienda_
    Property Nome() As String
    Property Codice() As String
    ''' <summary>
    ''' Same members as CLSFW_ProdottoPersona_; the company and person product interfaces differ
    ''' only in name.
    ''' </summary>
    Property LingueDisponibili() As CLSFW_LingueDisponibili
    Property PrioritaDisponibili() As CLSFW_PrioritaDisponibili
    Property SottoProdotti() As CLSFW_ListaSottoProdotti
End Interface

Public Interface CLSFW_ProdottoPersona_
    Property Nome() As String
    Property Codice() As String

    Property LingueDisponibili() As CLSFW_LingueDisponibili
    Property PrioritaDisponibili() As CLSFW_PrioritaDisponibili
    Property SottoProdotti() As CLSFW_ListaSottoProdotti
End Interface

Public Interface CLSFW_ProdottiAzienda_

    Sub SetValue(ByVal index As Integer, ByVal value As Object)
    Sub SetValueByName(ByVal index As String, ByVal value As Object)

    ReadOnly Property RowCount() As Integer
End Interface

Public Interface CLSFW_ProdottiPersona_
    Sub SetValue(ByVal index As Integer, ByVal value As Object)
    Sub SetValueByName(ByVal index As String, ByVal value As Object)

    ReadOnly Property RowCount() As Integer
End Interface

Public Interface CLSFW_ListaProdottiAzienda_
    ''' <summary>
    ''' Pairs a products collection with a single CLSFW_Azienda read through GetValueAzienda; its
    ''' count property is RowCountProdotti rather than the RowCount used elsewhere.
    ''' </summary>
    ReadOnly Property ProdottiAzienda() As CLSFW_ProdottiAzienda
    ReadOnly Property GetValueAzienda() As CLSFW_Azienda


    Sub SetValue(ByVal index As Integer, ByVal value As Object)
    Sub SetValueByName(ByVal index As String, ByVal value As Object)

    ReadOnly Property RowCountProdotti() As Integer
End Interface

Public Interface CLSFW_ListaProdottiPersona_

    ReadOnly Property ProdottiPersona() As CLSFW_ProdottiPersona
    ReadOnly Property GetValuePersona() As CLSFW_Persona
    Sub SetValue(ByVal index As Integer, ByVal value As Object)
    Sub SetValueByName(ByVal index As String, ByVal value As Object)
    ReadOnly Property RowCountProdotti() As Integer

End Interface

Public Interface CLSFW_ParametriAcquisto_
    Property CodiceProdotto() As String
    ''' <summary>
    ''' Canale, Urgenza and Lingua are plain Integer codes; nothing in this interface restricts
    ''' their range, so the implementation decides which numbers are valid.
    ''' </summary>
    Property Canale() As Integer
    Property Urgenza() As Integer
    Property Lingua() As Integer
    Property Email() As String
    Property RifUtente() As String
    Property Note() As String
End Interface

Public Interface CLSFW_DatiProdotto_
    Property Indice() As Integer
    Property Nome() As String
    Property Valore() As String
    Property Campo() As String
End Interface

Public Interface CLSFW_ListaDatiProdotto_
    ''' <summary>
    ''' The four arguments line up, in order, with the four properties of CLSFW_DatiProdotto_.
    ''' </summary>
    Sub Add(ByVal Indice As Integer, ByVal Nome As String, _
            ByVal Valore As String, ByVal Campo As String)
    ReadOnly Property RowCount() As Integer

End Interface

Public Interface CLSFW_TagProdotto_

    Property Indice() As Integer
    Property Nome() As String
    Property SpazioNome() As String
    Property Tag() As String
    Property NomeCampo() As String
End Interface

Public Interface CLSFW_ListaTagProdotto_
    ''' <summary>
    ''' The five arguments line up, in order, with the five properties of CLSFW_TagProdotto_.
    ''' </summary>
    Sub Add(ByVal Indice As Integer, ByVal Nome As String, _
            ByVal SpazioNome As String, ByVal Tag As String, _
            ByVal NomeCampo As String)
    ReadOnly Property RowCount() As Integer
End Interface

Public Interface CLSFW_ListaRapporti_
    ReadOnly Property RowCount() As Integer
End Interface

<InterfaceType(ComInterfaceType.InterfaceIsIDispatch)> _
Public Interface DrameliaXmlParser_
    ''' <summary>
    ''' A Sub that takes the file name; ParseXml takes none, so on this interface the file to parse
    ''' can only be named through this call.
    ''' </summary>
    Sub DrameliaXmlParser(ByVal fileName As String)
    ''' <summary>
    ''' Takes a list of tags and returns a list of data items; both item types carry Indice and
    ''' Nome.
    ''' </summary>
    Function ParseXml(ByVal ListaTag As CLSFW_ListaTagProdotto) As CLSFW_ListaDatiProdotto
End Interface

<InterfaceType(ComInterfaceType.InterfaceIsIDispatch)> _
Public Interface DrameliaRetrieveReportWS__
    Property Username() As String
    Property Password() As String
    Property Address() As String
    Property Timeout() As Integer
    Property FilePath() As String

    Function ListaReport(ByVal StatoReport As Integer) As CLSFW_ListaRapporti
    ''' <summary>
    ''' Returns only a Boolean, so no report content comes back through the return value.
    ''' </summary>
    Function OttieniReport(ByVal CodiceReport As String, ByVal DocumentoFormato As Integer) As Boolean
End Interface

Namespace DrameliaWS
<InterfaceType(ComInterfaceType.InterfaceIsIDispatch)> _
Public Interface DrameliaWS_
    Property Username() As String
    Property Password() As String
    Property Address() As String
    Property PersonParameters() As CLSFW_PersonaParametri
    Property Timeout() As Integer
    Property ErrorCode() As String
    Property CompanyParameters() As CLSFW_AziendaParametri
    Property Company() As CLSFW_Azienda
    ''' <summary>
    ''' The Global prefix resolves BradeFen from the root namespace; without it the name would first
    ''' be looked up relative to the enclosing DrameliaWS namespace. ThreeStepWS is named in the
    ''' same namespace as the web service request and response types.
    ''' </summary>
    Property ThreeStep() As Global.BradeFen.it.lince.wscorp.ThreeStepWS
    Property BuyParameters() As CLSFW_ParametriAcquisto

    ''' <summary>
    ''' CercaPersona and CercaAzienda take no arguments; on this interface their criteria can only
    ''' be supplied beforehand through PersonParameters and CompanyParameters.
    ''' </summary>
    Function CercaPersona() As CLSFW_PersonaRisultatoColl
    Function CercaAzienda() As CLSFW_AziendaRisultatoColl
    ''' <summary>
    ''' The 3S variants return one record, CLSFW_Azienda or CLSFW_Persona, instead of a result
    ''' collection.
    ''' </summary>
    Function CercaAzienda3S() As CLSFW_Azienda
    Function CercaPersona3S() As CLSFW_Persona
    ''' <summary>
    ''' ByRef lets the implementation replace the caller's Company or Person variable itself, not
    ''' only change the object it refers to.
    ''' </summary>
    Function ListaProdottiAzienda(ByRef Company As CLSFW_Azienda) As CLSFW_ListaProdottiAzienda
    Function ListaProdottiPersona(ByRef Person As CLSFW_Persona) As CLSFW_ListaProdottiPersona
    Function AcquistaProdottoAzienda(ByRef Company As CLSFW_Azienda, ByRef Product As CLSFW_ProdottoAzienda) As String
    ''' <summary>
    ''' The company purchase returns a String and the person purchase an Integer, so callers cannot
    ''' handle the two results through the same code path.
    ''' </summary>
    Function AcquistaProdottoPersona(ByRef Person As CLSFW_Persona, ByRef Product As CLSFW_ProdottoPersona) As Integer
    ''' <summary>
    ''' Takes no arguments; of this interface's members, BuyParameters is the one that carries a
    ''' product code and purchase options.
    ''' </summary>
    Function AcquistaProdotto() As String
End Interface
End Namespace

Option Explicit On
Imports System.Runtime.InteropServices

' COM classes and enums of the library that were missing from the sources: the product wrappers
' (company and person products with their languages, priorities and sub-products), the person search
' result, the XML tag of a product and the purchase enums. Written like the CLSFW_* classes beside
' them: the product wrappers read and write the bound service object.

''' <summary>Report languages; the values are those of the service's language enum.</summary>
Public Enum Lingua
    ITALIANO = 0
    INGLESE = 1
    FRANCESE = 2
    TEDESCO = 3
End Enum

''' <summary>Delivery channels; the values are those of the service's deliveryChannel enum.</summary>
Public Enum Canale
    WEB = 0
    WEB_MAIL = 1
    MAIL = 2
End Enum

''' <summary>NORMALE buys with the first available priority, MASSIMA with the last.</summary>
Public Enum Urgenza
    NORMALE = 0
    MASSIMA = 1
End Enum

<ClassInterface(ClassInterfaceType.None)> _
Public Class CLSFW_ProdottoAzienda
    Implements CLSFW_ProdottoAzienda_

    Private _ObjectRef As it.lince.wscorp.product
    Private mLingue As CLSFW_LingueDisponibili
    Private mPriorita As CLSFW_PrioritaDisponibili
    Private mSottoProdotti As CLSFW_ListaSottoProdotti

    Public Property ObjectRef() As Object
        Get
            Return _ObjectRef
        End Get
        Set(ByVal value As Object)
            _ObjectRef = value
        End Set
    End Property

    Public Sub Bind(ByRef obj As it.lince.wscorp.product)
        _ObjectRef = obj
        mLingue = New CLSFW_LingueDisponibili
        mLingue.Bind(obj)
        mPriorita = New CLSFW_PrioritaDisponibili
        mPriorita.Bind(obj)
        mSottoProdotti = New CLSFW_ListaSottoProdotti
        mSottoProdotti.Bind(obj)
    End Sub

    Public Property Nome() As String Implements CLSFW_ProdottoAzienda_.Nome
        Get
            Return _ObjectRef.name
        End Get
        Set(ByVal value As String)
            _ObjectRef.name = value
        End Set
    End Property

    Public Property Codice() As String Implements CLSFW_ProdottoAzienda_.Codice
        Get
            Return _ObjectRef.code
        End Get
        Set(ByVal value As String)
            _ObjectRef.code = value
        End Set
    End Property

    Public Property LingueDisponibili() As CLSFW_LingueDisponibili Implements CLSFW_ProdottoAzienda_.LingueDisponibili
        Get
            Return mLingue
        End Get
        Set(ByVal value As CLSFW_LingueDisponibili)
            mLingue = value
        End Set
    End Property

    Public Property PrioritaDisponibili() As CLSFW_PrioritaDisponibili Implements CLSFW_ProdottoAzienda_.PrioritaDisponibili
        Get
            Return mPriorita
        End Get
        Set(ByVal value As CLSFW_PrioritaDisponibili)
            mPriorita = value
        End Set
    End Property

    Public Property SottoProdotti() As CLSFW_ListaSottoProdotti Implements CLSFW_ProdottoAzienda_.SottoProdotti
        Get
            Return mSottoProdotti
        End Get
        Set(ByVal value As CLSFW_ListaSottoProdotti)
            mSottoProdotti = value
        End Set
    End Property
End Class

<ClassInterface(ClassInterfaceType.None)> _
Public Class CLSFW_ProdottoPersona
    Implements CLSFW_ProdottoPersona_

    Private _ObjectRef As it.lince.wscorp.product
    Private mLingue As CLSFW_LingueDisponibili
    Private mPriorita As CLSFW_PrioritaDisponibili
    Private mSottoProdotti As CLSFW_ListaSottoProdotti

    Public Property ObjectRef() As Object
        Get
            Return _ObjectRef
        End Get
        Set(ByVal value As Object)
            _ObjectRef = value
        End Set
    End Property

    Public Sub Bind(ByRef obj As it.lince.wscorp.product)
        _ObjectRef = obj
        mLingue = New CLSFW_LingueDisponibili
        mLingue.Bind(obj)
        mPriorita = New CLSFW_PrioritaDisponibili
        mPriorita.Bind(obj)
        mSottoProdotti = New CLSFW_ListaSottoProdotti
        mSottoProdotti.Bind(obj)
    End Sub

    Public Property Nome() As String Implements CLSFW_ProdottoPersona_.Nome
        Get
            Return _ObjectRef.name
        End Get
        Set(ByVal value As String)
            _ObjectRef.name = value
        End Set
    End Property

    Public Property Codice() As String Implements CLSFW_ProdottoPersona_.Codice
        Get
            Return _ObjectRef.code
        End Get
        Set(ByVal value As String)
            _ObjectRef.code = value
        End Set
    End Property

    Public Property LingueDisponibili() As CLSFW_LingueDisponibili Implements CLSFW_ProdottoPersona_.LingueDisponibili
        Get
            Return mLingue
        End Get
        Set(ByVal value As CLSFW_LingueDisponibili)
            mLingue = value
        End Set
    End Property

    Public Property PrioritaDisponibili() As CLSFW_PrioritaDisponibili Implements CLSFW_ProdottoPersona_.PrioritaDisponibili
        Get
            Return mPriorita
        End Get
        Set(ByVal value As CLSFW_PrioritaDisponibili)
            mPriorita = value
        End Set
    End Property

    Public Property SottoProdotti() As CLSFW_ListaSottoProdotti Implements CLSFW_ProdottoPersona_.SottoProdotti
        Get
            Return mSottoProdotti
        End Get
        Set(ByVal value As CLSFW_ListaSottoProdotti)
            mSottoProdotti = value
        End Set
    End Property
End Class

''' <summary>
''' The sub-products of a product. ObjectRef is the bound service product, whose subProducts the
''' purchase sends along.
''' </summary>
<ClassInterface(ClassInterfaceType.None)> _
Public Class CLSFW_ListaSottoProdotti
    Implements CLSFW_ListaSottoProdotti_

    Private _ObjectRef As it.lince.wscorp.product

    Public Property ObjectRef() As Object
        Get
            Return _ObjectRef
        End Get
        Set(ByVal value As Object)
            _ObjectRef = value
        End Set
    End Property

    Public Sub Bind(ByRef obj As it.lince.wscorp.product)
        _ObjectRef = obj
    End Sub

    Public Sub SetValue(ByVal index As Integer, ByVal value As Object) Implements CLSFW_ListaSottoProdotti_.SetValue
    End Sub

    Public Sub SetValueByName(ByVal index As String, ByVal value As Object) Implements CLSFW_ListaSottoProdotti_.SetValueByName
    End Sub

    Public ReadOnly Property RowCount() As Integer Implements CLSFW_ListaSottoProdotti_.RowCount
        Get
            If _ObjectRef.subProducts Is Nothing Then Return 0
            Return _ObjectRef.subProducts.Length
        End Get
    End Property
End Class

<ClassInterface(ClassInterfaceType.None)> _
Public Class CLSFW_PersonaRisultato
    Implements CLSFW_PersonaRisultato_

    Private mNome As String
    Private mCognome As String
    Private mCodiceFiscale As String
    Private mDataDiNascita As Date
    Private mCittaResidenza As String
    Private mProvinciaResidenza As String
    Private mCittaNascita As String
    Private mSesso As String
    Private mCodice As String
    Private mIndirizzo As String
    Private mAziende As CLSFW_AziendaRisultatoColl
    Private mIndirizzi As CLSFW_IndirizzoColl

    Public Property Nome() As String Implements CLSFW_PersonaRisultato_.Nome
        Get
            Return mNome
        End Get
        Set(ByVal value As String)
            mNome = value
        End Set
    End Property
    Public Property Cognome() As String Implements CLSFW_PersonaRisultato_.Cognome
        Get
            Return mCognome
        End Get
        Set(ByVal value As String)
            mCognome = value
        End Set
    End Property
    Public Property CodiceFiscale() As String Implements CLSFW_PersonaRisultato_.CodiceFiscale
        Get
            Return mCodiceFiscale
        End Get
        Set(ByVal value As String)
            mCodiceFiscale = value
        End Set
    End Property
    Public Property DataDiNascita() As Date Implements CLSFW_PersonaRisultato_.DataDiNascita
        Get
            Return mDataDiNascita
        End Get
        Set(ByVal value As Date)
            mDataDiNascita = value
        End Set
    End Property
    Public Property CittaResidenza() As String Implements CLSFW_PersonaRisultato_.CittaResidenza
        Get
            Return mCittaResidenza
        End Get
        Set(ByVal value As String)
            mCittaResidenza = value
        End Set
    End Property
    Public Property ProvinciaResidenza() As String Implements CLSFW_PersonaRisultato_.ProvinciaResidenza
        Get
            Return mProvinciaResidenza
        End Get
        Set(ByVal value As String)
            mProvinciaResidenza = value
        End Set
    End Property
    Public Property CittaNascita() As String Implements CLSFW_PersonaRisultato_.CittaNascita
        Get
            Return mCittaNascita
        End Get
        Set(ByVal value As String)
            mCittaNascita = value
        End Set
    End Property
    Public Property Sesso() As String Implements CLSFW_PersonaRisultato_.Sesso
        Get
            Return mSesso
        End Get
        Set(ByVal value As String)
            mSesso = value
        End Set
    End Property
    Public Property Codice() As String Implements CLSFW_PersonaRisultato_.Codice
        Get
            Return mCodice
        End Get
        Set(ByVal value As String)
            mCodice = value
        End Set
    End Property
    Public Property Indirizzo() As String Implements CLSFW_PersonaRisultato_.Indirizzo
        Get
            Return mIndirizzo
        End Get
        Set(ByVal value As String)
            mIndirizzo = value
        End Set
    End Property
    Public Property Aziende() As CLSFW_AziendaRisultatoColl Implements CLSFW_PersonaRisultato_.Aziende
        Get
            Return mAziende
        End Get
        Set(ByVal value As CLSFW_AziendaRisultatoColl)
            mAziende = value
        End Set
    End Property
    Public Property Indirizzi() As CLSFW_IndirizzoColl Implements CLSFW_PersonaRisultato_.Indirizzi
        Get
            Return mIndirizzi
        End Get
        Set(ByVal value As CLSFW_IndirizzoColl)
            mIndirizzi = value
        End Set
    End Property
End Class

''' <summary>One tag to read from a report XML: the namespace and tag looked up, and the field it fills.</summary>
<ClassInterface(ClassInterfaceType.None)> _
Public Class CLSFW_TagProdotto
    Implements CLSFW_TagProdotto_

    Private mIndice As Integer
    Private mNome As String
    Private mSpazioNome As String
    Private mTag As String
    Private mNomeCampo As String

    Public Property Indice() As Integer Implements CLSFW_TagProdotto_.Indice
        Get
            Return mIndice
        End Get
        Set(ByVal value As Integer)
            mIndice = value
        End Set
    End Property
    Public Property Nome() As String Implements CLSFW_TagProdotto_.Nome
        Get
            Return mNome
        End Get
        Set(ByVal value As String)
            mNome = value
        End Set
    End Property
    Public Property SpazioNome() As String Implements CLSFW_TagProdotto_.SpazioNome
        Get
            Return mSpazioNome
        End Get
        Set(ByVal value As String)
            mSpazioNome = value
        End Set
    End Property
    Public Property Tag() As String Implements CLSFW_TagProdotto_.Tag
        Get
            Return mTag
        End Get
        Set(ByVal value As String)
            mTag = value
        End Set
    End Property
    Public Property NomeCampo() As String Implements CLSFW_TagProdotto_.NomeCampo
        Get
            Return mNomeCampo
        End Get
        Set(ByVal value As String)
            mNomeCampo = value
        End Set
    End Property
End Class

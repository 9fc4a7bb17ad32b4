' Wraps the data of a company and person lookup web service in plain classes that are reached
' through interfaces, and reads values out of an XML file using a list of tag descriptors.
' Parameter and result classes such as CLSFW_AziendaParametri keep their values in private fields.
' Wrappers such as CLSFW_Persona and CLSFW_Azienda instead read and write straight through to a
' bound web-service proxy object. Collection wrappers receive an ArrayList, a string array or a
' proxy result through Bind or ObjectRef, then expose RowCount and indexed getters; none of them
' works before that data is supplied. CLSFW_DrameliaXmlParser must load a file first, and ParseXml
' then turns a CLSFW_ListaTagProdotto into a CLSFW_ListaDatiProdotto that holds only tags whose
' element text is non-empty.
Option Explicit On
Imports System.ComponentModel
Imports System.Runtime.InteropServices

''' <summary>
''' Under COM interop, ClassInterfaceType.None generates no class interface, so a COM client sees
''' only the members declared with Implements; the same applies to every class below with this
''' attribute. The properties here only store and return values, with no validation or trimming.
''' </summary>
<ClassInterface(ClassInterfaceType.None)> _
Public Class CLSFW_AziendaParametri
    Implements CLSFW_AziendaParametri_

    ''' <summary>
    ''' Every field starts as Nothing and stays so until the matching property is set.
    ''' </summary>
    Private mPartitaIva As String
    Private mCodiceFiscale As String
    Private mDenominazione As String
    Private mCitta As String
    Private mProvincia As String
    Private mRegistrazioneREA As String
    Private mProvinciaREA As String

    Public Property CodiceFiscale() As String Implements CLSFW_AziendaParametri_.CodiceFiscale
        Get
            Return mCodiceFiscale
        End Get
        Set(ByVal value As String)
            mCodiceFiscale = value
        End Set
    End Property
    Public Property Denominazione() As String Implements CLSFW_AziendaParametri_.Denominazione
        Get
            Return mDenominazione
        End Get
        Set(ByVal value As String)
            mDenominazione = value
        End Set
    End Property
    Public Property RegistrazioneREA() As String Implements CLSFW_AziendaParametri_.RegistrazioneREA
        Get
            Return mRegistrazioneREA
        End Get
        Set(ByVal value As String)
            mRegistrazioneREA = value
        End Set
    End Property
    Public Property PartitaIva() As String Implements CLSFW_AziendaParametri_.PartitaIva
        Get
            Return mPartitaIva
        End Get
        Set(ByVal value As String)
            mPartitaIva = value
        End Set
    End Property
    Public Property Citta() As String Implements CLSFW_AziendaParametri_.Citta
        Get
            Return mCitta
        End Get
        Set(ByVal value As String)
            mCitta = value
        End Set
    End Property
    Public Property Provincia() As String Implements CLSFW_AziendaParametri_.Provincia
        Get
            Return mProvincia
        End Get
        Set(ByVal value As String)
            mProvincia = value
        End Set
    End Property
    Public Property ProvinciaREA() As String Implements CLSFW_AziendaParametri_.ProvinciaREA
        Get
            Return mProvinciaREA
        End Get
        Set(ByVal value As String)
            mProvinciaREA = value
        End Set
    End Property

End Class

''' <summary>
''' Holds one company result as plain values; unlike CLSFW_Azienda, it keeps its own values in
''' fields instead of reading through to a proxy object.
''' </summary>
<ClassInterface(ClassInterfaceType.None)> _
Public Class CLSFW_AziendaRisultato
    Implements CLSFW_AziendaRisultato_

    Private mNome As String
    Private mProvinciaREA As String
    Private mNumeroREA As String
    Private mPartitaIva As String
    Private mCodiceFiscale As String
    ''' <summary>
    ''' False until set.
    ''' </summary>
    Private mAttiva As Boolean
    ''' <summary>
    ''' Date fields default to Date.MinValue, so an unset registration or cessation date reads as
    ''' that value rather than as an error.
    ''' </summary>
    Private mDataRegistrazione As Date
    Private mCodiceFormaLegale As String
    Private mCodiceIstat As String
    Private mDataCessazione As Date
    ''' <summary>
    ''' Stays Nothing until assigned, so reading Indirizzi.RowCount on a result whose addresses were
    ''' never set throws NullReferenceException.
    ''' </summary>
    Private mIndirizzi As CLSFW_IndirizzoColl

    Public Property Attiva() As Boolean Implements CLSFW_AziendaRisultato_.Attiva
        Get
            Return mAttiva
        End Get
        Set(ByVal value As Boolean)
            mAttiva = value
        End Set
    End Property
    Public Property CodiceFiscale() As String Implements CLSFW_AziendaRisultato_.CodiceFiscale
        Get
            Return mCodiceFiscale
        End Get
        Set(ByVal value As String)
            mCodiceFiscale = value
        End Set
    End Property
    Public Property CodiceFormaLegale() As String Implements CLSFW_AziendaRisultato_.CodiceFormaLegale
        Get
            Return mCodiceFormaLegale
        End Get
        Set(ByVal value As String)
            mCodiceFormaLegale = value
        End Set
    End Property
    Public Property CodiceIstat() As String Implements CLSFW_AziendaRisultato_.CodiceIstat
        Get
            Return mCodiceIstat
        End Get
        Set(ByVal value As String)
            mCodiceIstat = value
        End Set
    End Property
    Public Property DataCessazione() As Date Implements CLSFW_AziendaRisultato_.DataCessazione
        Get
            Return mDataCessazione
        End Get
        Set(ByVal value As Date)
            mDataCessazione = value
        End Set
    End Property
    Public Property DataRegistrazione() As Date Implements CLSFW_AziendaRisultato_.DataRegistrazione
        Get
            Return mDataRegistrazione
        End Get
        Set(ByVal value As Date)
            mDataRegistrazione = value
        End Set
    End Property
    Public Property Nome() As String Implements CLSFW_AziendaRisultato_.Nome
        Get
            Return mNome
        End Get
        Set(ByVal value As String)
            mNome = value
        End Set
    End Property
    Public Property NumeroREA() As String Implements CLSFW_AziendaRisultato_.NumeroREA
        Get
            Return mNumeroREA
        End Get
        Set(ByVal value As String)
            mNumeroREA = value
        End Set
    End Property
    Public Property PartitaIva() As String Implements CLSFW_AziendaRisultato_.PartitaIva
        Get
            Return mPartitaIva
        End Get
        Set(ByVal value As String)
            mPartitaIva = value
        End Set
    End Property
    Public Property ProvinciaREA() As String Implements CLSFW_AziendaRisultato_.ProvinciaREA
        Get
            Return mProvinciaREA
        End Get
        Set(ByVal value As String)
            mProvinciaREA = value
        End Set
    End Property
    Public Property Indirizzi() As CLSFW_IndirizzoColl Implements CLSFW_AziendaRisultato_.Indirizzi
        Get
            Return mIndirizzi
        End Get
        Set(ByVal value As CLSFW_IndirizzoColl)
            mIndirizzi = value
        End Set
    End Property

End Class

''' <summary>
''' Read-only view over an ArrayList of CLSFW_AziendaRisultato items. Bind keeps the caller's list
''' reference, so later changes to that list show through RowCount and GetValue.
''' </summary>
<ClassInterface(ClassInterfaceType.None)> _
Public Class CLSFW_AziendaRisultatoColl
    Implements CLSFW_AziendaRisultatoColl_

    ''' <summary>
    ''' Nothing until Bind or ObjectRef supplies a list; RowCount and the getters throw
    ''' NullReferenceException before then.
    ''' </summary>
    Private _ObjectRef As ArrayList

    ''' <summary>
    ''' Exposed as Object, but the setter converts implicitly to ArrayList, so assigning any other
    ''' type fails at run time with InvalidCastException.
    ''' </summary>
    Public Property ObjectRef() As Object
        Get
            Return _ObjectRef
        End Get
        Set(ByVal value As Object)
            _ObjectRef = value
        End Set
    End Property
    ''' <summary>
    ''' The index is zero-based. A value outside 0 to RowCount - 1 makes ArrayList throw
    ''' ArgumentOutOfRangeException, and an element of another type makes the CType cast throw
    ''' InvalidCastException.
    ''' </summary>
    Public ReadOnly Property GetValue(ByVal index As Integer) As CLSFW_AziendaRisultato
        Get
            Return CType(_ObjectRef(index), CLSFW_AziendaRisultato)
        End Get
    End Property
    ''' <summary>
    ''' The string is converted with CInt and used as a position, so "2" returns the third item;
    ''' text that is not numeric makes CInt throw InvalidCastException.
    ''' </summary>
    Public ReadOnly Property GetValueByName(ByVal index As String) As CLSFW_AziendaRisultato Implements CLSFW_AziendaRisultatoColl_.GetValueByName
        Get
            Return CType(_ObjectRef(CInt(index)), CLSFW_AziendaRisultato)
        End Get

    End Property
    Public Sub SetValue(ByVal index As Integer, ByVal value As Object) Implements CLSFW_AziendaRisultatoColl_.SetValue
    End Sub
    Public Sub SetValueByName(ByVal index As String, ByVal value As Object) Implements CLSFW_AziendaRisultatoColl_.SetValueByName
    End Sub
    Public ReadOnly Property RowCount() As Integer Implements CLSFW_AziendaRisultatoColl_.RowCount
        Get
            Return _ObjectRef.Count
        End Get
    End Property
    ''' <summary>
    ''' Stores the given list itself, not a copy; binding Nothing leaves the wrapper unusable until
    ''' it is bound again.
    ''' </summary>
    Public Sub Bind(ByVal arrayL As ArrayList)
        _ObjectRef = arrayL
    End Sub
End Class

''' <summary>
''' As filled by CLSFW_DrameliaXmlParser.ParseXml, Indice, Nome and Campo come from a tag descriptor
''' and Valore is the element text found in the XML file.
''' </summary>
<ClassInterface(ClassInterfaceType.None)> _
Public Class CLSFW_DatiProdotto
    Implements CLSFW_DatiProdotto_

    Private mIndice As Integer
    Private mNome As String
    Private mValore As String
    Private mCampo As String

    Public Property Indice() As Integer Implements CLSFW_DatiProdotto_.Indice
        Get
            Return mIndice
        End Get
        Set(ByVal value As Integer)
            mIndice = value
        End Set
    End Property
    Public Property Nome() As String Implements CLSFW_DatiProdotto_.Nome
        Get
            Return mNome
        End Get
        Set(ByVal value As String)
            mNome = value
        End Set
    End Property
    Public Property Valore() As String Implements CLSFW_DatiProdotto_.Valore
        Get
            Return mValore
        End Get
        Set(ByVal value As String)
            mValore = value
        End Set
    End Property
    Public Property Campo() As String Implements CLSFW_DatiProdotto_.Campo
        Get
            Return mCampo
        End Get
        Set(ByVal value As String)
            mCampo = value
        End Set
    End Property

End Class

''' <summary>
''' One address stored as plain values, with no checks on any field.
''' </summary>
<ClassInterface(ClassInterfaceType.None)> _
Public Class CLSFW_Indirizzo
    Implements CLSFW_Indirizzo_

    Private mVia As String
    Private mProvincia As String
    Private mCitta As String
    Private mFrazione As String
    Private mStato As String
    Private mCap As String
    ''' <summary>
    ''' False until set, so an address that was never flagged reads as not the legal one.
    ''' </summary>
    Private mIsIndirizzoLegale As Boolean


    Public Property Cap() As String Implements CLSFW_Indirizzo_.Cap
        Get
            Return mCap
        End Get
        Set(ByVal value As String)
            mCap = value
        End Set
    End Property
    Public Property Citta() As String Implements CLSFW_Indirizzo_.Citta
        Get
            Return mCitta
        End Get
        Set(ByVal value As String)
            mCitta = value
        End Set
    End Property
    Public Property Frazione() As String Implements CLSFW_Indirizzo_.Frazione
        Get
            Return mFrazione
        End Get
        Set(ByVal value As String)
            mFrazione = value
        End Set
    End Property
    Public Property IsIndirizzoLegale() As Boolean Implements CLSFW_Indirizzo_.IsIndirizzoLegale
        Get
            Return mIsIndirizzoLegale
        End Get
        Set(ByVal value As Boolean)
            mIsIndirizzoLegale = value
        End Set
    End Property
    Public Property Provincia() As String Implements CLSFW_Indirizzo_.Provincia
        Get
            Return mProvincia
        End Get
        Set(ByVal value As String)
            mProvincia = value
        End Set
    End Property
    Public Property Stato() As String Implements CLSFW_Indirizzo_.Stato
        Get
            Return mStato
        End Get
        Set(ByVal value As String)
            mStato = value
        End Set
    End Property
    Public Property Via() As String Implements CLSFW_Indirizzo_.Via
        Get
            Return mVia
        End Get
        Set(ByVal value As String)
            mVia = value
        End Set
    End Property

End Class

''' <summary>
''' Same wrapper pattern as CLSFW_AziendaRisultatoColl, for CLSFW_Indirizzo items; it is the type of
''' CLSFW_AziendaRisultato.Indirizzi.
''' </summary>
<ClassInterface(ClassInterfaceType.None)> _
Public Class CLSFW_IndirizzoColl
    Implements CLSFW_IndirizzoColl_

    ''' <summary>
    ''' Nothing until Bind or ObjectRef supplies a list; RowCount throws NullReferenceException
    ''' before then.
    ''' </summary>
    Private _ObjectRef As ArrayList

    Public Property ObjectRef() As Object
        Get
            Return _ObjectRef
        End Get
        Set(ByVal value As Object)
            _ObjectRef = value
        End Set
    End Property
    Public ReadOnly Property GetValue(ByVal index As Integer) As CLSFW_Indirizzo
        Get
            Return CType(_ObjectRef(index), CLSFW_Indirizzo)
        End Get
    End Property
    ''' <summary>
    ''' The string goes through CInt and serves as a zero-based position, so "0" returns the first
    ''' address; text that is not numeric throws InvalidCastException.
    ''' </summary>
    Public ReadOnly Property GetValueByName(ByVal index As String) As CLSFW_Indirizzo Implements CLSFW_IndirizzoColl_.GetValueByName
        Get
            Return CType(_ObjectRef(CInt(index)), CLSFW_Indirizzo)
        End Get

    End Property
    Public Sub SetValue(ByVal index As Integer, ByVal value As Object) Implements CLSFW_IndirizzoColl_.SetValue
    End Sub
    Public Sub SetValueByName(ByVal index As String, ByVal value As Object) Implements CLSFW_IndirizzoColl_.SetValueByName
    End Sub
    Public ReadOnly Property RowCount() As Integer Implements CLSFW_IndirizzoColl_.RowCount
        Get
            Return _ObjectRef.Count
        End Get
    End Property
    Public Sub Bind(ByVal arrayL As ArrayList)
        _ObjectRef = arrayL
    End Sub
End Class

''' <summary>
''' Exposes the availableLanguages array of a bound product proxy as integers. Only the product
''' reference is kept, so each call reads whatever array the product holds at that moment.
''' </summary>
<ClassInterface(ClassInterfaceType.None)> _
Public Class CLSFW_LingueDisponibili
    Implements CLSFW_LingueDisponibili_

    Private _objectRef As it.lince.wscorp.product
    ''' <summary>
    ''' Array.GetValue returns the element as Object and CInt converts it to its integer value; an
    ''' index outside the array throws IndexOutOfRangeException.
    ''' </summary>
    Public ReadOnly Property GetValue(ByVal index As Integer) As Integer
        Get
            Return CInt(_objectRef.availableLanguages.GetValue(index))
        End Get
    End Property
    ''' <summary>
    ''' Throws NullReferenceException before Bind, or when the product has no availableLanguages
    ''' array.
    ''' </summary>
    Public ReadOnly Property RowCount() As Integer Implements CLSFW_LingueDisponibili_.RowCount
        Get
            Return _objectRef.availableLanguages.Length
        End Get
    End Property
    ''' <summary>
    ''' ByRef makes no difference to what is stored: the reference is kept and the caller's variable
    ''' is never reassigned.
    ''' </summary>
    Public Sub Bind(ByRef obj As it.lince.wscorp.product)
        _objectRef = obj
    End Sub


End Class

''' <summary>
''' List of CLSFW_DatiProdotto, built either by Bind with a ready ArrayList, as ParseXml does, or by
''' repeated Add calls after a list has been bound.
''' </summary>
<ClassInterface(ClassInterfaceType.None)> _
Public Class CLSFW_ListaDatiProdotto
    Implements CLSFW_ListaDatiProdotto_

    ''' <summary>
    ''' Starts as Nothing, unlike the list in CLSFW_ListaTagProdotto. Add, RowCount and GetValue all
    ''' need Bind or ObjectRef to have supplied a list first.
    ''' </summary>
    Private _ObjRef As ArrayList
    Public Property ObjectRef() As Object
        Get
            Return _ObjRef
        End Get
        Set(ByVal value As Object)
            _ObjRef = value
        End Set
    End Property
    Public Sub Bind(ByVal arrayL As ArrayList)
        _ObjRef = arrayL
    End Sub
    Public ReadOnly Property GetValue(ByVal index As Integer) As CLSFW_DatiProdotto
        Get
            Return CType(_ObjRef(index), CLSFW_DatiProdotto)
        End Get
    End Property
    Public ReadOnly Property RowCount() As Integer Implements CLSFW_ListaDatiProdotto_.RowCount
        Get
            Return _ObjRef.Count
        End Get
    End Property
    ''' <summary>
    ''' Wraps the four values in a new CLSFW_DatiProdotto and appends it. A repeated Indice is not
    ''' checked, so duplicates are kept in call order.
    ''' </summary>
    Public Sub Add(ByVal Indice As Integer, ByVal Nome As String, ByVal Valore As String, ByVal Campo As String) Implements CLSFW_ListaDatiProdotto_.Add
        Dim objT As New CLSFW_DatiProdotto
        objT.Indice = Indice
        objT.Nome = Nome
        objT.Valore = Valore
        objT.Campo = Campo
        ' ObjectRef is typed Object, so this Add is a late-bound call resolved on the ArrayList at
        ' run time; when no list is bound, it throws NullReferenceException.
        ObjectRef.Add(objT)
    End Sub


End Class

''' <summary>
''' Splits a person product list result into a person part and a product part. Each getter builds a
''' new wrapper on every call, and all of them are bound to the same underlying proxy result.
''' </summary>
<ClassInterface(ClassInterfaceType.None)> _
Public Class CLSFW_ListaProdottiPersona
    Implements CLSFW_ListaProdottiPersona_

    ''' <summary>
    ''' Nothing until Bind or ObjectRef; every getter dereferences it.
    ''' </summary>
    Private _ObjectRef As it.lince.wscorp.PersonProductListResult
    Private mClsPersona As CLSFW_Persona
    Private mClsProdottiPersona As CLSFW_ProdottiPersona

    Public Property ObjectRef() As Object
        Get
            Return _ObjectRef
        End Get
        Set(ByVal value As Object)
            _ObjectRef = value
        End Set
    End Property
    Public ReadOnly Property ProdottiPersona() As CLSFW_ProdottiPersona Implements CLSFW_ListaProdottiPersona_.ProdottiPersona
        Get
            ' Each read replaces mClsProdottiPersona with a fresh wrapper, so two reads give two
            ' distinct objects that share the same result.
            mClsProdottiPersona = New CLSFW_ProdottiPersona
            mClsProdottiPersona.Bind(_ObjectRef)
            Return mClsProdottiPersona
        End Get
    End Property
    ''' <returns>Ritorna la persona estratta dalla lista prodotti della persona.</returns>
    Public ReadOnly Property GetValuePersona() As CLSFW_Persona Implements CLSFW_ListaProdottiPersona_.GetValuePersona
        Get
            ' Each read creates a new wrapper. Edits made through the returned CLSFW_Persona write
            ' into the person object inside the bound result.
            mClsPersona = New CLSFW_Persona
            mClsPersona.Bind(_ObjectRef.person)
            Return mClsPersona
        End Get
    End Property
    Public ReadOnly Property RowCountProdotti() As Integer Implements CLSFW_ListaProdottiPersona_.RowCountProdotti
        Get
            ' Gives the same count as ProdottiPersona.RowCount; throws NullReferenceException when
            ' the result carries no products array.
            Return _ObjectRef.products.Length
        End Get
    End Property
    Public Sub SetValue(ByVal index As Integer, ByVal value As Object) Implements CLSFW_ListaProdottiPersona_.SetValue
    End Sub
    Public Sub SetValueByName(ByVal index As String, ByVal value As Object) Implements CLSFW_ListaProdottiPersona_.SetValueByName
    End Sub
    Public Sub Bind(ByRef obj As it.lince.wscorp.PersonProductListResult)
        _ObjectRef = obj
    End Sub


End Class

''' <summary>
''' Read-only view over a string array; Bind keeps the array reference rather than copying it.
''' </summary>
<ClassInterface(ClassInterfaceType.None)> _
Public Class CLSFW_ListaRapporti
    Implements CLSFW_ListaRapporti_

    Private _ObjRef As String()
    ''' <summary>
    ''' The setter converts implicitly to String(), so any other type throws InvalidCastException at
    ''' run time.
    ''' </summary>
    Public Property ObjectRef() As Object
        Get
            Return _ObjRef
        End Get
        Set(ByVal value As Object)
            _ObjRef = value
        End Set
    End Property
    Public ReadOnly Property GetValue(ByVal index As Integer) As String
        Get
            ' Zero-based; an index outside the array throws IndexOutOfRangeException.
            Return CType(_ObjRef(index), String)
        End Get
    End Property
    Public ReadOnly Property RowCount() As Integer Implements CLSFW_ListaRapporti_.RowCount
        Get
            ' Zero for an empty array; throws NullReferenceException when nothing is bound.
            Return _ObjRef.Length
        End Get
    End Property
    Public Sub Bind(ByVal arrayL() As String)
        _ObjRef = arrayL
    End Sub

End Class

''' <summary>
''' List of CLSFW_TagProdotto descriptors, filled by Add and read in list order by
''' CLSFW_DrameliaXmlParser.ParseXml.
''' </summary>
<ClassInterface(ClassInterfaceType.None)> _
Public Class CLSFW_ListaTagProdotto
    Implements CLSFW_ListaTagProdotto_

    ''' <summary>
    ''' Created empty with the object, so Add works without Bind; Bind replaces it with the caller's
    ''' list.
    ''' </summary>
    Private _ObjRef As New ArrayList
    Public Property ObjectRef() As Object
        Get
            Return _ObjRef
        End Get
        Set(ByVal value As Object)
            _ObjRef = value
        End Set
    End Property
    Sub Bind(ByVal arrayL As ArrayList)
        _ObjRef = arrayL
    End Sub

    ''' <summary>
    ''' SpazioNome and Tag drive the lookup in GetTagElement. A non-empty SpazioNome turns Tag into
    ''' a namespace-qualified search of the whole document, while an empty one makes Tag a raw
    ''' XPath. For example, SpazioNome "urn:x" with Tag "Codice" searches "//ns:Codice".
    ''' </summary>
    Public Sub Add(ByVal Indice As Integer, ByVal Nome As String, ByVal SpazioNome As String, ByVal Tag As String, ByVal NomeCampo As String) Implements CLSFW_ListaTagProdotto_.Add
        Dim objT As New CLSFW_TagProdotto
        objT.Indice = Indice
        objT.Nome = Nome
        objT.SpazioNome = SpazioNome
        objT.Tag = Tag
        objT.NomeCampo = NomeCampo
        ' Late-bound Add on the ArrayList behind ObjectRef; entries keep call order, and a
        ' repeated Indice is not rejected.
        ObjectRef.Add(objT)
    End Sub
    Public ReadOnly Property GetValue(ByVal index As Integer) As CLSFW_TagProdotto
        Get
            Return CType(_ObjRef(index), CLSFW_TagProdotto)
        End Get
    End Property
    Public ReadOnly Property RowCount() As Integer Implements CLSFW_ListaTagProdotto_.RowCount
        Get
            Return _ObjRef.Count
        End Get
    End Property


End Class

''' <summary>
''' Parameters held as plain values; the Integer fields read as zero and the String fields as
''' Nothing until set.
''' </summary>
<ClassInterface(ClassInterfaceType.None)> _
Public Class CLSFW_ParametriAcquisto
    Implements CLSFW_ParametriAcquisto_

    Private mCodiceProdotto As String
    Private mCanale As Integer
    Private mUrgenza As Integer
    Private mLingua As Integer
    Private mEmail As String
    Private mRifUtente As String
    Private mNote As String

    Public Property Canale() As Integer Implements CLSFW_ParametriAcquisto_.Canale
        Get
            Return mCanale
        End Get
        Set(ByVal value As Integer)
            mCanale = value
        End Set
    End Property
    Public Property CodiceProdotto() As String Implements CLSFW_ParametriAcquisto_.CodiceProdotto
        Get
            Return mCodiceProdotto
        End Get
        Set(ByVal value As String)
            mCodiceProdotto = value
        End Set
    End Property
    Public Property Email() As String Implements CLSFW_ParametriAcquisto_.Email
        Get
            Return mEmail
        End Get
        Set(ByVal value As String)
            mEmail = value
        End Set
    End Property
    Public Property Lingua() As Integer Implements CLSFW_ParametriAcquisto_.Lingua
        Get
            Return mLingua
        End Get
        Set(ByVal value As Integer)
            mLingua = value
        End Set
    End Property
    Public Property Note() As String Implements CLSFW_ParametriAcquisto_.Note
        Get
            Return mNote
        End Get
        Set(ByVal value As String)
            mNote = value
        End Set
    End Property
    Public Property RifUtente() As String Implements CLSFW_ParametriAcquisto_.RifUtente
        Get
            Return mRifUtente
        End Get
        Set(ByVal value As String)
            mRifUtente = value
        End Set
    End Property
    Public Property Urgenza() As Integer Implements CLSFW_ParametriAcquisto_.Urgenza
        Get
            Return mUrgenza
        End Get
        Set(ByVal value As Integer)
            mUrgenza = value
        End Set
    End Property


End Class

''' <summary>
''' Read-write facade over a person proxy object: every property reads from and writes to the bound
''' object, nothing is cached here, and a second wrapper bound to the same object sees the same
''' changes.
''' </summary>
<ClassInterface(ClassInterfaceType.None)> _
Public Class CLSFW_Persona
    Implements CLSFW_Persona_

    ''' <summary>
    ''' Must be set through Bind or ObjectRef before any property is used, otherwise
    ''' NullReferenceException.
    ''' </summary>
    Private _ObjectRef As it.lince.wscorp.person
    Public Property ObjectRef() As Object
        Get
            Return _ObjectRef
        End Get
        Set(ByVal value As Object)
            _ObjectRef = value
        End Set
    End Property
    Public Sub Bind(ByRef obj As it.lince.wscorp.person)
        _ObjectRef = obj
    End Sub
    Public Property CittaNascita() As String Implements CLSFW_Persona_.CittaNascita
        Get
            Return _ObjectRef.hometown
        End Get
        Set(ByVal value As String)
            _ObjectRef.hometown = value
        End Set
    End Property
    Public Property CittaResidenza() As String Implements CLSFW_Persona_.CittaResidenza
        Get
            Return _ObjectRef.cityOfResidence
        End Get
        Set(ByVal value As String)
            _ObjectRef.cityOfResidence = value
        End Set
    End Property
    Public Property CodiceFiscale() As String Implements CLSFW_Persona_.CodiceFiscale
        Get
            Return _ObjectRef.fiscalCode
        End Get
        Set(ByVal value As String)
            _ObjectRef.fiscalCode = value
        End Set
    End Property
    ''' <summary>
    ''' The getter unwraps personCode through Value and turns the number into text, and it throws
    ''' InvalidOperationException when personCode holds no value. The setter parses with CLng, so
    ''' "00123" is stored as 123 and reads back as "123"; non-numeric text throws
    ''' InvalidCastException.
    ''' </summary>
    Public Property CodicePersona() As String Implements CLSFW_Persona_.CodicePersona
        Get
            Return CStr(_ObjectRef.personCode.Value)
        End Get
        Set(ByVal value As String)
            _ObjectRef.personCode = CLng(value)
        End Set
    End Property
    Public Property Cognome() As String Implements CLSFW_Persona_.Cognome
        Get
            Return _ObjectRef.surname
        End Get
        Set(ByVal value As String)
            _ObjectRef.surname = value
        End Set
    End Property
    Public Property DataNascita() As Date Implements CLSFW_Persona_.DataNascita
        Get
            ' Unwraps birthday through Value, so an unset birthday makes the getter throw instead
            ' of returning a default date.
            Return _ObjectRef.birthday.Value
        End Get
        Set(ByVal value As Date)
            _ObjectRef.birthday = value
        End Set
    End Property
    Public Property Nome() As String Implements CLSFW_Persona_.Nome
        Get
            Return _ObjectRef.name
        End Get
        Set(ByVal value As String)
            _ObjectRef.name = value
        End Set
    End Property
    Public Property ProvinciaResidenza() As String Implements CLSFW_Persona_.ProvinciaResidenza
        Get
            Return _ObjectRef.provinceOfResidence
        End Get
        Set(ByVal value As String)
            _ObjectRef.provinceOfResidence = value
        End Set
    End Property
    Public Property Sesso() As String Implements CLSFW_Persona_.Sesso
        Get
            Return _ObjectRef.gender
        End Get
        Set(ByVal value As String)
            _ObjectRef.gender = value
        End Set
    End Property

End Class

''' <summary>
''' Same wrapper pattern as CLSFW_AziendaRisultatoColl, for CLSFW_PersonaRisultato items.
''' </summary>
<ClassInterface(ClassInterfaceType.None)> _
Public Class CLSFW_PersonaRisultatoColl
    Implements CLSFW_PersonaRisultatoColl_

    ''' <summary>
    ''' Nothing until Bind or ObjectRef; RowCount and the getters throw NullReferenceException
    ''' before then.
    ''' </summary>
    Private _ObjectRef As ArrayList
    Public Property ObjectRef() As Object
        Get
            Return _ObjectRef
        End Get
        Set(ByVal value As Object)
            _ObjectRef = value
        End Set
    End Property
    Public ReadOnly Property GetValue(ByVal index As Integer) As CLSFW_PersonaRisultato
        Get
            Return CType(_ObjectRef(index), CLSFW_PersonaRisultato)
        End Get
    End Property
    ''' <summary>
    ''' The string goes through CInt and becomes a zero-based position; non-numeric text throws
    ''' InvalidCastException.
    ''' </summary>
    Public ReadOnly Property GetValueByName(ByVal index As String) As CLSFW_PersonaRisultato Implements CLSFW_PersonaRisultatoColl_.GetValueByName
        Get
            Return CType(_ObjectRef(CInt(index)), CLSFW_PersonaRisultato)
        End Get
    End Property
    Public Sub SetValue(ByVal index As Integer, ByVal value As Object) Implements CLSFW_PersonaRisultatoColl_.SetValue
    End Sub
    Public Sub SetValueByName(ByVal index As String, ByVal value As Object) Implements CLSFW_PersonaRisultatoColl_.SetValueByName
    End Sub
    Public ReadOnly Property RowCount() As Integer Implements CLSFW_PersonaRisultatoColl_.RowCount
        Get
            Return _ObjectRef.Count
        End Get
    End Property
    Public Sub Bind(ByVal arrayL As ArrayList)
        _ObjectRef = arrayL
    End Sub

End Class

''' <summary>
''' Search values for a person held as plain fields; DataDiNascita reads as Date.MinValue until set.
''' </summary>
<ClassInterface(ClassInterfaceType.None)> _
Public Class CLSFW_PersonaParametri
    Implements CLSFW_PersonaParametri_

    Private mNome As String
    Private mCognome As String
    Private mCodiceFiscale As String
    Private mDataDiNascita As Date
    Private mCitta As String
    Private mProvincia As String

    Public Property Nome() As String Implements CLSFW_PersonaParametri_.Nome
        Get
            Return mNome
        End Get
        Set(ByVal value As String)
            mNome = value
        End Set
    End Property
    Public Property Cognome() As String Implements CLSFW_PersonaParametri_.Cognome
        Get
            Return mCognome
        End Get
        Set(ByVal value As String)
            mCognome = value
        End Set
    End Property
    Public Property CodiceFiscale() As String Implements CLSFW_PersonaParametri_.CodiceFiscale
        Get
            Return mCodiceFiscale
        End Get
        Set(ByVal value As String)
            mCodiceFiscale = value
        End Set
    End Property
    Public Property DataDiNascita() As Date Implements CLSFW_PersonaParametri_.DataDiNascita
        Get
            Return mDataDiNascita
        End Get
        Set(ByVal value As Date)
            mDataDiNascita = value
        End Set
    End Property
    Public Property Citta() As String Implements CLSFW_PersonaParametri_.Citta
        Get
            Return mCitta
        End Get
        Set(ByVal value As String)
            mCitta = value
        End Set
    End Property
    Public Property Provincia() As String Implements CLSFW_PersonaParametri_.Provincia
        Get
            Return mProvincia
        End Get
        Set(ByVal value As String)
            mProvincia = value
        End Set
    End Property

End Class

''' <summary>
''' Loads one XML file and finds single elements in it by namespace and tag, returning their text.
''' </summary>
<ClassInterface(ClassInterfaceType.None)> _
Public Class CLSFW_DrameliaXmlParser
    Implements DrameliaXmlParser_

    ''' <summary>
    ''' Nothing until DrameliaXmlParser runs, so both GetTagElement and ParseXml need that call
    ''' first.
    ''' </summary>
    Private mDoc As System.Xml.XmlDocument
    ''' <summary>
    ''' Built on the document's name table and kept across lookups, so the "ns" prefix added by one
    ''' GetTagElement call is still defined in later calls on the same instance.
    ''' </summary>
    Private mNsManager As System.Xml.XmlNamespaceManager

    ''' <summary>
    ''' Acts as the loader: calling it again replaces both the document and the namespace manager,
    ''' which drops any "ns" mapping made earlier.
    ''' </summary>
    Public Sub DrameliaXmlParser(ByVal FileName As String) Implements DrameliaXmlParser_.DrameliaXmlParser
        mDoc = New System.Xml.XmlDocument
        ' With no resolver, external references such as DTDs or external entities are not fetched
        ' during Load.
        mDoc.XmlResolver = Nothing
        ' Load throws if the file cannot be opened or is not well-formed XML.
        mDoc.Load(FileName)
        mNsManager = New System.Xml.XmlNamespaceManager(mDoc.NameTable)
    End Sub

    ''' <summary>
    ''' Walks listaTag in order and builds one CLSFW_DatiProdotto for each tag whose element text is
    ''' non-empty, copying Indice, Nome and NomeCampo through unchanged, so skipped tags leave gaps.
    ''' Example: tags with Indice 1, 2 and 3, where the second element is missing, give two items
    ''' with Indice 1 and 3 and a RowCount of 2.
    ''' </summary>
    Public Function ParseXml(ByVal listaTag As CLSFW_ListaTagProdotto) As CLSFW_ListaDatiProdotto Implements DrameliaXmlParser_.ParseXml
        Dim listaDati As New CLSFW_ListaDatiProdotto
        Dim indice As Integer
        Dim nome, valore, campo As String
        ' Created before the loop, so an empty tag list still yields an empty list rather than
        ' Nothing.
        Dim arrayL As New ArrayList
        For i As Integer = 0 To listaTag.RowCount - 1
            indice = listaTag.GetValue(i).Indice
            nome = listaTag.GetValue(i).Nome
            valore = GetTagElement(listaTag.GetValue(i).SpazioNome, listaTag.GetValue(i).Tag)
            campo = listaTag.GetValue(i).NomeCampo
            ' A missing element and an element with empty text both come back as "", so both are
            ' dropped.
            If valore <> "" Then
                Dim dato As New CLSFW_DatiProdotto
                dato.Indice = indice
                dato.Nome = nome
                dato.Valore = valore
                dato.Campo = campo
                arrayL.Add(dato)
            End If
        Next
        ' Hands arrayL over directly; the returned list is the only holder of it.
        listaDati.Bind(arrayL)
        Return listaDati
    End Function

    ''' <summary>
    ''' Returns the InnerText of the first node matching the expression, or "" when there is none;
    ''' the search starts from the document element.
    ''' </summary>
    Public Function GetTagElement(ByVal nSpace As String, ByVal tagElement As String) As String
        Dim nodo As System.Xml.XmlNode
        Dim root As System.Xml.XmlElement = mDoc.DocumentElement
        ' With a namespace, the tag becomes "//ns:Tag", which matches the first element with that
        ' local name in that namespace at any depth. For example, nSpace "urn:x" with tagElement
        ' "Nome" becomes "//ns:Nome".
        If nSpace <> "" Then
            tagElement = "//ns:" & tagElement
            mNsManager.AddNamespace("ns", nSpace)
        End If
        ' Once any namespaced call has defined "ns", later calls with an empty nSpace also take
        ' this branch. They get the same result, because the manager only matters when the
        ' expression uses a prefix.
        If mNsManager.HasNamespace("ns") Then
            nodo = root.SelectSingleNode(tagElement, mNsManager)
            If nodo IsNot Nothing Then
                Return nodo.InnerText
            Else
                Return ""
            End If
        Else
            ' Without a namespace, tagElement is taken as a raw XPath from the root element, so
            ' the caller writes the path, such as "//Nome" for any depth or "Nome" for a direct
            ' child of the root. A prefixed expression here throws XPathException because no
            ' prefix is defined.
            nodo = root.SelectSingleNode(tagElement)
            If nodo IsNot Nothing Then
                Return nodo.InnerText
            Else
                Return ""
            End If
        End If
    End Function

End Class

''' <summary>
''' Read-write facade over a company proxy object, the counterpart of CLSFW_Persona: every property
''' goes straight to the bound object.
''' </summary>
<ClassInterface(ClassInterfaceType.None)> _
Public Class CLSFW_Azienda
    Implements CLSFW_Azienda_

    ''' <summary>
    ''' Must be set through Bind or ObjectRef before any property is used, otherwise
    ''' NullReferenceException.
    ''' </summary>
    Private _ObjectRef As it.lince.wscorp.company
    Public Property ObjectRef() As Object
        Get
            Return _ObjectRef
        End Get
        Set(ByVal value As Object)
            _ObjectRef = value
        End Set
    End Property
    Public Sub Bind(ByRef obj As it.lince.wscorp.company)
        _ObjectRef = obj
    End Sub
    ''' <summary>
    ''' The getter unwraps companyCode through Value and converts it to text, throwing when it holds
    ''' no value. The setter parses with CLng, so "0042" is stored as 42 and reads back as "42";
    ''' non-numeric text throws InvalidCastException.
    ''' </summary>
    Public Property CodiceAzienda() As String Implements CLSFW_Azienda_.CodiceAzienda
        Get
            Return CStr(_ObjectRef.companyCode.Value)
        End Get
        Set(ByVal value As String)
            _ObjectRef.companyCode = CLng(value)
        End Set
    End Property
    Public Property Nome() As String Implements CLSFW_Azienda_.Nome
        Get
            Return _ObjectRef.name
        End Get
        Set(ByVal value As String)
            _ObjectRef.name = value
        End Set
    End Property
    Public Property ProvinciaREA() As String Implements CLSFW_Azienda_.ProvinciaREA
        Get
            Return _ObjectRef.reaProvince
        End Get
        Set(ByVal value As String)
            _ObjectRef.reaProvince = value
        End Set
    End Property
    ''' <summary>
    ''' Same conversion as CodiceAzienda, applied to reaNumber.
    ''' </summary>
    Public Property NumeroREA() As String Implements CLSFW_Azienda_.NumeroREA
        Get
            Return CStr(_ObjectRef.reaNumber.Value)
        End Get
        Set(ByVal value As String)
            _ObjectRef.reaNumber = CLng(value)
        End Set
    End Property
    Public Property PartitaIva() As String Implements CLSFW_Azienda_.PartitaIva
        Get
            Return _ObjectRef.vatNumber
        End Get
        Set(ByVal value As String)
            _ObjectRef.vatNumber = value
        End Set
    End Property
    Public Property CodiceFiscale() As String Implements CLSFW_Azienda_.CodiceFiscale
        Get
            Return _ObjectRef.fiscalCode
        End Get
        Set(ByVal value As String)
            _ObjectRef.fiscalCode = value
        End Set
    End Property
    ''' <summary>
    ''' Unwrapping active, registrationDate and ceaseDate through Value means an unset field makes
    ''' the getter throw InvalidOperationException instead of returning False or a default date.
    ''' </summary>
    Public Property Attiva() As Boolean Implements CLSFW_Azienda_.Attiva
        Get
            Return _ObjectRef.active.Value
        End Get
        Set(ByVal value As Boolean)
            _ObjectRef.active = value
        End Set
    End Property
    Public Property DataRegistrazione() As Date Implements CLSFW_Azienda_.DataRegistrazione
        Get
            Return _ObjectRef.registrationDate.Value
        End Get
        Set(ByVal value As Date)
            _ObjectRef.registrationDate = value
        End Set
    End Property
    Public Property CodiceFormaLegale() As String Implements CLSFW_Azienda_.CodiceFormaLegale
        Get
            Return _ObjectRef.legalForm
        End Get
        Set(ByVal value As String)
            _ObjectRef.legalForm = value
        End Set
    End Property
    Public Property CodiceIstat() As String Implements CLSFW_Azienda_.CodiceIstat
        Get
            Return _ObjectRef.istatCode
        End Get
        Set(ByVal value As String)
            _ObjectRef.istatCode = value
        End Set
    End Property
    Public Property DataCessazione() As Date Implements CLSFW_Azienda_.DataCessazione
        Get
            Return _ObjectRef.ceaseDate.Value
        End Get
        Set(ByVal value As Date)
            _ObjectRef.ceaseDate = value
        End Set
    End Property

End Class

''' <summary>
''' Wraps a person search result. GetValue builds a new CLSFW_Persona over one entry of the persons
''' array, and GetError reports the error type as numeric text.
''' </summary>
<ClassInterface(ClassInterfaceType.None)> _
Public Class CLSFW_Persone
    Implements CLSFW_Persone_

    Private _ObjectRef As it.lince.wscorp.personSearchResult
    Public Property ObjectRef() As Object
        Get
            Return _ObjectRef
        End Get
        Set(ByVal value As Object)
            _ObjectRef = value
        End Set
    End Property
    ''' <summary>
    ''' Builds a new wrapper on every call, so two calls with the same index give different wrappers
    ''' over the same person object.
    ''' </summary>
    Public ReadOnly Property GetValue(ByVal index As Integer) As CLSFW_Persona
        Get
            Dim persona As New CLSFW_Persona
            persona.Bind(_ObjectRef.persons(index))
            Return persona
        End Get
    End Property
    Public Sub SetValue(ByVal index As Integer, ByVal value As Object) Implements CLSFW_Persone_.SetValue
    End Sub
    Public Sub SetValueByName(ByVal index As String, ByVal value As Object) Implements CLSFW_Persone_.SetValueByName
    End Sub
    Public ReadOnly Property RowCount() As Integer Implements CLSFW_Persone_.RowCount
        Get
            ' Throws NullReferenceException when the result or its persons array is Nothing.
            Return _ObjectRef.persons.Length
        End Get
    End Property
    Public Sub Bind(ByVal obj As it.lince.wscorp.personSearchResult)
        _ObjectRef = obj
    End Sub
    ''' <summary>
    ''' Converts the error type to its integer value and then to text, so a type with underlying
    ''' value 3 reads as "3". Throws when the result has no error object or errorType holds no
    ''' value.
    ''' </summary>
    Public ReadOnly Property GetError() As String Implements CLSFW_Persone_.GetError
        Get
            Return CStr(CInt(_ObjectRef.[error].errorType.Value))
        End Get
    End Property
End Class

''' <summary>
''' Same as CLSFW_LingueDisponibili, reading the availableUrgencies array of the bound product.
''' </summary>
<ClassInterface(ClassInterfaceType.None)> _
Public Class CLSFW_PrioritaDisponibili
    Implements CLSFW_PrioritaDisponibili_

    Private _objectRef As it.lince.wscorp.product
    Public ReadOnly Property GetValue(ByVal index As Integer) As Integer
        Get
            ' Array.GetValue returns Object and CInt converts it to its integer value; an index
            ' outside the array throws IndexOutOfRangeException.
            Return CInt(_objectRef.availableUrgencies.GetValue(index))
        End Get
    End Property
    Public ReadOnly Property RowCount() As Integer Implements CLSFW_PrioritaDisponibili_.RowCount
        Get
            Return _objectRef.availableUrgencies.Length
        End Get
    End Property
    Public Sub Bind(ByRef obj As it.lince.wscorp.product)
        _objectRef = obj
    End Sub


End Class

''' <summary>
''' Indexed view over the products array of a company product list result; each GetValue binds a new
''' CLSFW_ProdottoAzienda to one array entry.
''' </summary>
<ClassInterface(ClassInterfaceType.None)> _
Public Class CLSFW_ProdottiAzienda
    Implements CLSFW_ProdottiAzienda_

    Private _ObjectRef As it.lince.wscorp.CompanyProductListResult
    Private mClsProdotto As CLSFW_ProdottoAzienda
    Public Property ObjectRef() As Object
        Get
            Return _ObjectRef
        End Get
        Set(ByVal value As Object)
            _ObjectRef = value
        End Set
    End Property
    Public ReadOnly Property GetValue(ByVal index As Integer) As CLSFW_ProdottoAzienda
        Get
            ' mClsProdotto is replaced on every read and holds only the last wrapper returned.
            mClsProdotto = New CLSFW_ProdottoAzienda
            mClsProdotto.Bind(_ObjectRef.products(index))
            Return mClsProdotto
        End Get
    End Property



    Public ReadOnly Property RowCount() As Integer Implements CLSFW_ProdottiAzienda_.RowCount
        Get
            ' Throws NullReferenceException when nothing is bound or the result has no products
            ' array.
            Return _ObjectRef.products.Length
        End Get
    End Property
    Public Sub SetValue(ByVal index As Integer, ByVal value As Object) Implements CLSFW_ProdottiAzienda_.SetValue
    End Sub
    Public Sub SetValueByName(ByVal index As String, ByVal value As Object) Implements CLSFW_ProdottiAzienda_.SetValueByName
    End Sub
    Public Sub Bind(ByRef obj As it.lince.wscorp.CompanyProductListResult)
        _ObjectRef = obj
    End Sub


End Class

''' <summary>
''' Splits a company product list result into the company and its products, in the same way
''' CLSFW_ListaProdottiPersona does for a person.
''' </summary>
<ClassInterface(ClassInterfaceType.None)> _
Public Class CLSFW_ListaProdottiAzienda
    Implements CLSFW_ListaProdottiAzienda_

    Private _ObjectRef As it.lince.wscorp.CompanyProductListResult
    Private mClsAzienda As CLSFW_Azienda
    Private mClsProdottiAzienda As CLSFW_ProdottiAzienda

    Public Property ObjectRef() As Object
        Get
            Return _ObjectRef
        End Get
        Set(ByVal value As Object)
            _ObjectRef = value
        End Set
    End Property
    Public ReadOnly Property ProdottiAzienda() As CLSFW_ProdottiAzienda Implements CLSFW_ListaProdottiAzienda_.ProdottiAzienda
        Get
            ' A fresh wrapper on every read, sharing _ObjectRef with this object.
            mClsProdottiAzienda = New CLSFW_ProdottiAzienda
            mClsProdottiAzienda.Bind(_ObjectRef)
            Return mClsProdottiAzienda
        End Get
    End Property
    ''' <returns>Ritorna l'azienda estratta dalla lista prodotti dell'azienda.</returns>
    Public ReadOnly Property GetValueAzienda() As CLSFW_Azienda Implements CLSFW_ListaProdottiAzienda_.GetValueAzienda
        Get
            ' Edits made through the returned CLSFW_Azienda write into the company object inside
            ' the bound result.
            mClsAzienda = New CLSFW_Azienda
            mClsAzienda.Bind(_ObjectRef.company)
            Return mClsAzienda
        End Get
    End Property
    Public ReadOnly Property RowCountProdotti() As Integer Implements CLSFW_ListaProdottiAzienda_.RowCountProdotti
        Get
            ' Gives the same count as ProdottiAzienda.RowCount.
            Return _ObjectRef.products.Length
        End Get
    End Property
    Public Sub SetValue(ByVal index As Integer, ByVal value As Object) Implements CLSFW_ListaProdottiAzienda_.SetValue
    End Sub
    Public Sub SetValueByName(ByVal index As String, ByVal value As Object) Implements CLSFW_ListaProdottiAzienda_.SetValueByName
    End Sub
    Public Sub Bind(ByRef obj As it.lince.wscorp.CompanyProductListResult)
        _ObjectRef = obj
    End Sub


End Class

''' <summary>
''' Indexed view over the products array of a person product list result;
''' CLSFW_ListaProdottiPersona.ProdottiPersona binds it to the same result object it holds.
''' </summary>
<ClassInterface(ClassInterfaceType.None)> _
Public Class CLSFW_ProdottiPersona
    Implements CLSFW_ProdottiPersona_

    Private _ObjectRef As it.lince.wscorp.PersonProductListResult
    Private mClsProdotto As CLSFW_ProdottoPersona
    Public Property ObjectRef() As Object
        Get
            Return _ObjectRef
        End Get
        Set(ByVal value As Object)
            _ObjectRef = value
        End Set
    End Property
    Public ReadOnly Property GetValue(ByVal index As Integer) As CLSFW_ProdottoPersona
        Get
            ' A new CLSFW_ProdottoPersona on each call, bound to one entry of products; an index
            ' outside the array throws IndexOutOfRangeException.
            mClsProdotto = New CLSFW_ProdottoPersona
            mClsProdotto.Bind(_ObjectRef.products(index))
            Return mClsProdotto
        End Get
    End Property
    Public ReadOnly Property RowCount() As Integer Implements CLSFW_ProdottiPersona_.RowCount
        Get
            ' Throws NullReferenceException when nothing is bound or products is Nothing.
            Return _ObjectRef.products.Length
        End Get
    End Property
    Public Sub SetValue(ByVal index As Integer, ByVal value As Object) Implements CLSFW_ProdottiPersona_.SetValue
    End Sub
    Public Sub SetValueByName(ByVal index As String, ByVal value As Object) Implements CLSFW_ProdottiPersona_.SetValueByName
    End Sub
    Public Sub Bind(ByRef obj As it.lince.wscorp.PersonProductListResult)
        _ObjectRef = obj
    End Sub


End Class

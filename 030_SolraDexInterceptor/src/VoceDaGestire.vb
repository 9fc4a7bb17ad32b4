Imports SolraDex.Interceptor.PropertyCodes

''' <summary>
''' Mutable data holder with one backing field per property and no logic in any accessor. Values go
''' in and come out unchanged, including PasswordUtente and SQLUserPwd, which the class neither
''' encrypts nor checks.
''' </summary>
Public Class VoceDaGestire

    ''' <summary>
    ''' The text fields start as "" and the numeric ones as 0, so reading a property that was never
    ''' set gives an empty value rather than Nothing.
    ''' </summary>
    Private m_DescrizioneRegola As String = ""
    Private m_CodiceDitta As Integer = 0
    Private m_Gruppo As String = ""
    Private m_Utente As String = ""
    Private m_PasswordUtente As String = ""
    Private m_AltreInfo As String = ""
    Private m_NomePC As String = ""
    Private m_Server As String = ""
    Private m_NomeDB As String = ""
    Private m_SQLUser As String = ""
    Private m_SQLUserPwd As String = ""
    Private m_IdInserted As Integer = 0
    Private m_PercorsoCompleto As String = ""
    Private m_NomeFile As String = ""
    ''' <summary>
    ''' Momento and DataPianificata hold the default DateTime value until they are assigned.
    ''' </summary>
    Private m_Momento As DateTime
    ''' <summary>
    ''' Trattamento, OraPianificata and MinutoPianificato have no initializer, so they read as
    ''' Nothing until assigned, unlike the other string fields.
    ''' </summary>
    Private m_Trattamento As String
    Private m_DataPianificata As Date
    Private m_OraPianificata As String
    Private m_MinutoPianificato As String
    ''' <summary>
    ''' Starts as Nothing, so callers must assign a Connessione before using any of its members.
    ''' </summary>
    Private m_InfoConnessione As Connessione

    ''' <summary>
    ''' Each instance creates its own two lists, so a new item starts with two empty, separate
    ''' collections that can be filled through the getters.
    ''' </summary>
    Private m_ProprietaTecniche As New ElencoProprieta
    Private m_ProprietaTipoControllo As New ElencoProprieta


    Public Property DescrizioneRegola() As String
        Get
            Return m_DescrizioneRegola
        End Get
        Set(ByVal Value As String)
            m_DescrizioneRegola = Value
        End Set
    End Property
    Public Property CodiceDitta() As Integer
        Get
            Return m_CodiceDitta
        End Get
        Set(ByVal Value As Integer)
            m_CodiceDitta = Value
        End Set
    End Property
    Public Property Gruppo() As String
        Get
            Return m_Gruppo
        End Get
        Set(ByVal Value As String)
            m_Gruppo = Value
        End Set
    End Property
    Public Property Utente() As String
        Get
            Return m_Utente
        End Get
        Set(ByVal Value As String)
            m_Utente = Value
        End Set
    End Property
    Public Property PasswordUtente() As String
        Get
            Return m_PasswordUtente
        End Get
        Set(ByVal Value As String)
            m_PasswordUtente = Value
        End Set
    End Property
    Public Property AltreInfo() As String
        Get
            Return m_AltreInfo
        End Get
        Set(ByVal Value As String)
            m_AltreInfo = Value
        End Set
    End Property


    Public Property NomePC() As String
        Get
            Return m_NomePC
        End Get
        Set(ByVal Value As String)
            m_NomePC = Value
        End Set
    End Property

    Public Property Server() As String
        Get
            Return m_Server
        End Get
        Set(ByVal Value As String)
            m_Server = Value
        End Set
    End Property
    Public Property NomeDB() As String
        Get
            Return m_NomeDB
        End Get
        Set(ByVal Value As String)
            m_NomeDB = Value
        End Set
    End Property
    Public Property SQLUser() As String
        Get
            Return m_SQLUser
        End Get
        Set(ByVal Value As String)
            m_SQLUser = Value
        End Set
    End Property
    Public Property SQLUserPwd() As String
        Get
            Return m_SQLUserPwd
        End Get
        Set(ByVal Value As String)
            m_SQLUserPwd = Value
        End Set
    End Property

    ''' <summary>
    ''' PercorsoCompleto and NomeFile are stored independently, and setting one does not update the
    ''' other.
    ''' </summary>
    Public Property PercorsoCompleto() As String
        Get
            Return m_PercorsoCompleto
        End Get
        Set(ByVal Value As String)
            m_PercorsoCompleto = Value
        End Set
    End Property


    Public Property NomeFile() As String
        Get
            Return m_NomeFile
        End Get
        Set(ByVal Value As String)
            m_NomeFile = Value
        End Set
    End Property

    Public Property Momento() As DateTime
        Get
            Return m_Momento
        End Get
        Set(ByVal Value As DateTime)
            m_Momento = Value
        End Set
    End Property

    Public Property Trattamento() As String
        Get
            Return m_Trattamento
        End Get
        Set(ByVal Value As String)
            m_Trattamento = Value
        End Set
    End Property

    ''' <summary>
    ''' Only the date is stored here. Hour and minute are kept as the separate strings
    ''' OraPianificata and MinutoPianificato, and nothing in this class combines them.
    ''' </summary>
    Public Property DataPianificata() As Date
        Get
            Return m_DataPianificata
        End Get
        Set(ByVal Value As Date)
            m_DataPianificata = Value
        End Set
    End Property
    Public Property OraPianificata() As String
        Get
            Return m_OraPianificata
        End Get
        Set(ByVal Value As String)
            m_OraPianificata = Value
        End Set
    End Property
    Public Property MinutoPianificato() As String
        Get
            Return m_MinutoPianificato
        End Get
        Set(ByVal Value As String)
            m_MinutoPianificato = Value
        End Set
    End Property

    ''' <summary>
    ''' Starts at 0 and changes only through this setter.
    ''' </summary>
    Public Property IdInserted() As Integer
        Get
            Return m_IdInserted
        End Get
        Set(ByVal Value As Integer)
            m_IdInserted = Value
        End Set
    End Property


    '-------------------------
    Public Property InfoConnessione() As PropertyCodes.Connessione
        Get
            Return m_InfoConnessione
        End Get
        Set(ByVal Value As PropertyCodes.Connessione)
            ' Stores the reference it is given, and Nothing is accepted.
            m_InfoConnessione = Value
        End Set
    End Property
    '-------------------------
    Public Property ProprietaTecniche() As ElencoProprieta
        Get
            Return m_ProprietaTecniche
        End Get
        Set(ByVal Value As ElencoProprieta)
            ' Replaces the whole collection reference. A caller still holding the earlier list
            ' keeps the old object and no longer sees items added through this property.
            m_ProprietaTecniche = Value
        End Set
    End Property
    '-------------------------
    Public Property ProprietaTipoControllo() As ElencoProprieta
        Get
            Return m_ProprietaTipoControllo
        End Get
        Set(ByVal Value As ElencoProprieta)
            ' Same as ProprietaTecniche: the setter swaps the reference, and it does not copy or
            ' merge the items.
            m_ProprietaTipoControllo = Value
        End Set
    End Property

End Class

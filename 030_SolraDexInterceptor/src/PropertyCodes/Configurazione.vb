Imports System.ComponentModel

Namespace PropertyCodes

    ''' <summary>Configurazione dell'Interceptor (Interceptor\InterceptorConfig.xml).</summary>
    Public Class Configurazione

        ''' <summary>
        ''' Path properties start as empty strings rather than Nothing on every newly constructed
        ''' instance, so string operations on them do not need a null check.
        ''' </summary>
        Public Property PercorsoOrigine As String = ""
        Public Property PercorsoDestinazione As String = ""
        Public Property PercorsoTemporaneo As String = ""
        Public Property PercorsoFileLog As String = ""
        Public Property EliminaFileObsoleti As Boolean
        Public Property NumeroMesiEliminazionerecord As Integer
        ''' <summary>
        ''' Starts as an empty list, so rules can be added without creating it first. BindingList
        ''' raises change notifications for data-bound views.
        ''' </summary>
        Public Property ElencoControllori As New BindingList(Of Controllore)

    End Class

    ''' <summary>Regola: quali file intercettare e come trattarli.</summary>
    Public Class Controllore

        Public Property Descrizione As String
        Public Property Percorso As String
        Public Property ModalitaRecupero As EnumModalitaRecupero
        Public Property StrutturaFile As EnumStrutturaFile
        Public Property Filtro As String
        Public Property Connessione As String
        Public Property Trattamento As EnumTipoTrattamento
        ''' <summary>
        ''' The scheduled date, hour and minute are kept in three separate properties, and nothing
        ''' here checks their ranges.
        ''' </summary>
        Public Property DataPianificata As Date
        Public Property OraPianificata As Integer
        Public Property MinutoPianificato As Integer
        ''' <summary>
        ''' Each new rule gets its own two property collections, so no two rules share an instance.
        ''' </summary>
        Public Property ProprietaTecniche As New ElencoProprieta
        Public Property ProprietaTipoControllo As New ElencoProprieta

    End Class

    ''' <summary>Legge la configurazione dell'Interceptor.</summary>
    Public Class DALConfigurazione

        Private Const NomeFile As String = "Interceptor\InterceptorConfig.xml"

        Public Function Load() As Configurazione
            ' Loading is delegated entirely to FileXml.Leggi, typed to Configurazione and given
            ' the relative file name unchanged.
            Return FileXml.Leggi(Of Configurazione)(NomeFile, False)
        End Function

    End Class

End Namespace

Namespace PropertyCodes

    Public Class CambioStatoEventArgs
        Inherits EventArgs

        Public ReadOnly Property Stato As EnumInterceptorState

        Public Sub New(ByVal stato As EnumInterceptorState)
            Me.Stato = stato
        End Sub
    End Class

    Public Class FileIntercettatoEventArgs
        Inherits EventArgs

        Public ReadOnly Property Controllore As Controllore
        Public ReadOnly Property NomeFile As String

        Public Sub New(ByVal controllore As Controllore, ByVal nomeFile As String)
            Me.Controllore = controllore
            Me.NomeFile = nomeFile
        End Sub
    End Class

    Public Class FileGestitoEventArgs
        Inherits EventArgs
    End Class

    Public Class FileTemporaneoRecuperatoEventArgs
        Inherits EventArgs

        Public ReadOnly Property Voce As VoceDaGestire
        Public ReadOnly Property NomeFile As String

        Public Sub New(ByVal voce As VoceDaGestire, ByVal nomeFile As String)
            Me.Voce = voce
            Me.NomeFile = nomeFile
        End Sub
    End Class

    Public Class InformazioneEventArgs
        Inherits EventArgs

        Public ReadOnly Property Messaggio As String

        Public Sub New(ByVal messaggio As String)
            Me.Messaggio = messaggio
        End Sub
    End Class

    ''' <summary>File XML delle voci in attesa di inserimento nella base dati (chiave = nome file).</summary>
    Public Class Informazioni
        Inherits Hashtable
    End Class

End Namespace

Namespace PropertyCodes

    ''' <summary>Struttura del file intercettato.</summary>
    Public Enum EnumStrutturaFile
        ConIntestazione = 0
        SenzaIntestazione = 1
        Compresso = 2
    End Enum

    ''' <summary>Modalità di recupero: cartella controllata o singolo file.</summary>
    Public Enum EnumModalitaRecupero
        CartellaLocale = 0
        FileLocale = 1
    End Enum

    ''' <summary>Tipo di trattamento della voce inserita.</summary>
    Public Enum EnumTipoTrattamento
        Immediato = 0
        ConRitardo = 1
        Pianificato = 2
    End Enum

End Namespace

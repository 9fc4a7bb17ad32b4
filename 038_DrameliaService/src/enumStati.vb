''' <summary>
''' Stato di una richiesta di prodotto presso il fornitore (missing from the sources): the values that
''' VerificaProdottiDisponibili compares with the answer of LEBO_ACQCERVED's ValutaStatoRichiesta.
''' </summary>
Public Enum enumStati
    Errore = 0
    Rifiutato = 1
    Annullato = 2
    Pronto = 3
End Enum

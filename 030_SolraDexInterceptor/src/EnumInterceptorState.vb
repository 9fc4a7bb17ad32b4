''' <summary>
''' Five interceptor states with explicit integer values 0 through 4, so stored or compared numbers
''' stay fixed.
''' </summary>
Public Enum EnumInterceptorState
    Avviato = 0
    Fermo = 1
    AvviatoConTimerAvviato = 2
    Errore = 3
    ErroreLetturaXML = 4
End Enum

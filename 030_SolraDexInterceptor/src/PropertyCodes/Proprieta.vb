Namespace PropertyCodes

    ''' <summary>Proprietà (codice e valore) di una regola o di una voce da gestire.</summary>
    Public Class Proprieta
        Inherits ElementoConCodice

        Public Property Valore As String

        Public Sub New()
        End Sub

        Public Sub New(ByVal codice As String, ByVal valore As String)
            Me.Codice = codice
            Me.Valore = valore
        End Sub

    End Class

    Public Class ElencoProprieta
        Inherits ElencoConCodice(Of Proprieta)
    End Class

End Namespace

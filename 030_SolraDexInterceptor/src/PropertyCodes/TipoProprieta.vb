Imports System.Collections.Generic
Imports System.IO
Imports System.Xml.Serialization

Namespace PropertyCodes

    ''' <summary>Tipo di proprietà con i valori che può assumere.</summary>
    Public Class TipoProprieta
        Inherits ElementoConCodice

        Public Property Descrizione As String
        Public Property ValoriPossibili As New List(Of Decodifica)

    End Class

    ''' <summary>
    ''' Valore possibile di un tipo di proprietà, con la sua descrizione e i tipi di proprietà
    ''' che diventano disponibili quando è scelto.
    ''' </summary>
    Public Class Decodifica

        Public Property Valore As String
        Public Property DescrizioneValore As String
        Public Property ElencoTipiProprieta As TipiProprieta

    End Class

    <XmlRoot("TipiProprieta")> _
    Public Class TipiProprieta
        Inherits ElencoConCodice(Of TipoProprieta)
    End Class

    ''' <summary>
    ''' Legge e scrive un elenco di tipi di proprietà (Interceptor\&lt;file&gt;). Finché il file non
    ''' esiste si legge l'elenco fornito con il programma (cartella Interceptor accanto all'assembly).
    ''' </summary>
    Public Class DALTipiProprieta

        Private ReadOnly _nome As String
        Private ReadOnly _nomeFile As String

        Public Sub New(ByVal nomeFile As String)
            _nome = nomeFile
            _nomeFile = "Interceptor\" & nomeFile
        End Sub

        Public Function Load() As TipiProprieta
            Dim fornito As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Interceptor", _nome)
            If Not FileXml.Esiste(_nomeFile) AndAlso File.Exists(fornito) Then
                Return FileXml.Leggi(Of TipiProprieta)(fornito, False)
            End If
            Return FileXml.Leggi(Of TipiProprieta)(_nomeFile, True)
        End Function

        Public Sub Save(ByVal elenco As TipiProprieta)
            FileXml.Scrivi(_nomeFile, elenco)
        End Sub

    End Class

End Namespace

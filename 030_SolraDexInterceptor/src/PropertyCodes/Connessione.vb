Imports System.IO
Imports System.Xml.Serialization

Namespace PropertyCodes

    ''' <summary>Connessione a una base dati SQL Server (anagrafica Connessioni.xml).</summary>
    Public Class Connessione
        Inherits ElementoConCodice

        Public Property Descrizione As String
        Public Property Server As String
        Public Property NomeDb As String
        Public Property UtenteSql As String
        Public Property SqlPassword As String

    End Class

    <XmlRoot("Connessioni")> _
    Public Class Connessioni
        Inherits ElencoConCodice(Of Connessione)
    End Class

    ''' <summary>Legge e scrive l'anagrafica delle connessioni (Interceptor\Connessioni.xml).</summary>
    Public Class DALConnessioni

        Private Const NomeFile As String = "Interceptor\Connessioni.xml"

        Public Function Load() As Connessioni
            Return FileXml.Leggi(Of Connessioni)(NomeFile, True)
        End Function

        Public Sub Save(ByVal elenco As Connessioni)
            FileXml.Scrivi(NomeFile, elenco)
        End Sub

    End Class

    ''' <summary>Lettura e scrittura dei file XML dell'Interceptor.</summary>
    Friend NotInheritable Class FileXml

        Private Sub New()
        End Sub

        Friend Shared Function Leggi(Of T As New)(ByVal nomeFile As String, ByVal vuotoSeMancante As Boolean) As T
            If vuotoSeMancante AndAlso Not Esiste(nomeFile) Then Return New T
            Using reader As New StreamReader(nomeFile)
                Return CType(New XmlSerializer(GetType(T)).Deserialize(reader), T)
            End Using
        End Function

        ''' <summary>
        ''' True when the file opens. With MONO_IOMAP Mono remaps the opening of "Interceptor\x.xml" as it
        ''' remaps the writing, but not File.Exists: so the check opens the file, under either setting.
        ''' </summary>
        Friend Shared Function Esiste(ByVal nomeFile As String) As Boolean
            Try
                Using New FileStream(nomeFile, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                End Using
                Return True
            Catch ex As FileNotFoundException
                Return False
            Catch ex As DirectoryNotFoundException
                Return False
            End Try
        End Function

        Friend Shared Sub Scrivi(ByVal nomeFile As String, ByVal dati As Object)
            Dim cartella As String = Path.GetDirectoryName(nomeFile)
            If cartella <> "" Then Directory.CreateDirectory(cartella)
            Using writer As New StreamWriter(nomeFile)
                Dim serializer As New XmlSerializer(dati.GetType)
                serializer.Serialize(writer, dati)
            End Using
        End Sub

    End Class

End Namespace

Imports System.Xml.Serialization
Imports SolraDex.Interceptor.PropertyCodes

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs each test in a fresh current folder, where the Interceptor code keeps Interceptor\*.xml.
''' </summary>
Public MustInherit Class CartellaDiLavoro
    Implements IDisposable

    Private ReadOnly _precedente As String = Environment.CurrentDirectory
    Protected ReadOnly Radice As String = Path.Combine(Path.GetTempPath(), "icpt-" & Guid.NewGuid().ToString("N"))

    Protected Sub New()
        Directory.CreateDirectory(Path.Combine(Radice, "Interceptor"))
        Environment.CurrentDirectory = Radice
    End Sub

    Protected Function Cartella(ByVal nome As String) As String
        Dim p As String = Path.Combine(Radice, nome)
        Directory.CreateDirectory(p)
        Return p
    End Function

    Protected Shared Sub ScriviConfigurazione(ByVal conf As Configurazione)
        Using w As New StreamWriter("Interceptor\InterceptorConfig.xml")
            Call New XmlSerializer(GetType(Configurazione)).Serialize(w, conf)
        End Using
    End Sub

    Protected Shared Function Attendi(ByVal condizione As Func(Of Boolean), ByVal secondi As Integer) As Boolean
        Dim limite As Date = Date.Now.AddSeconds(secondi)
        Do Until condizione()
            If Date.Now > limite Then Return False
            Threading.Thread.Sleep(100)
        Loop
        Return True
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.CurrentDirectory = _precedente
        Try
            Directory.Delete(Radice, True)
        Catch
        End Try
    End Sub

End Class

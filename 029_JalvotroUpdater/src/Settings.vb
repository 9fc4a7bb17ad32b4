''' <summary>
''' Persists its public properties through a BindingManager: ReadConfig and WriteConfig delegate to
''' it, and it calls back through ISettings into Read, Save and GetDictionary, which move
''' internalDictionary to and from the XML file named by FileSettingsXml.
''' </summary>
Public Class Settings
    Implements ISettings
    Private fileSettings As String
    Private internalDictionary As New Dictionary(Of String, String)
    ''' <summary>
    ''' Declared after internalDictionary so that the dictionary already exists when the
    ''' BindingManager constructor fetches it through GetDictionary.
    ''' </summary>
    Private binding As New BindingManager(Me)

    Public Property FileSettingsXml() As String
        Get
            Return fileSettings
        End Get
        Set(ByVal value As String)
            fileSettings = value
        End Set
    End Property

    Public Sub WriteConfig()
        binding.Write()
    End Sub

    Public Sub ReadConfig()
        binding.Read()
    End Sub

    ''' <summary>
    ''' internalDictionary is passed ByRef, so on success the field is replaced by a new dictionary
    ''' holding only the keys it already had.
    ''' </summary>
    Protected Sub Read()
        ConfigHelper.ReadConfigFormFile(internalDictionary, fileSettings)
    End Sub

    Private Sub ISettings_Read() Implements ISettings.Read
        MyClass.Read()
    End Sub

    ''' <summary>
    ''' Creates the file if it is missing and writes every dictionary entry as an appSettings add
    ''' element.
    ''' </summary>
    Protected Sub Save()
        ConfigHelper.WriteSetting(internalDictionary, fileSettings)
    End Sub

    Private Sub ISettings_Save() Implements ISettings.Save
        MyClass.Save()
    End Sub

    Protected Function GetDictionary() As Dictionary(Of String, String)
        Return internalDictionary
    End Function

    Private Function ISettings_GetDictionary() As Dictionary(Of String, String) Implements ISettings.GetDictionary
        Return MyClass.GetDictionary()
    End Function

#Region "public functions"

    Public Sub StampDictionary(ByVal dic As Dictionary(Of String, String)) Implements ISettings.StampDictionary
        For Each k As String In dic.Keys
            Debug.WriteLine(k + " :" + dic.Item(k))
        Next
    End Sub

    Public Sub StampDictionary() Implements ISettings.StampDictionary
        For Each k As String In internalDictionary.Keys
            Debug.WriteLine(k + " :" + internalDictionary.Item(k))
        Next
    End Sub

#End Region

End Class

' Keeps the settings file path and a key-to-value dictionary, and loads and saves that dictionary
' through ConfigHelper's appSettings helpers. Read only fetches keys already in the dictionary, so
' callers must add the keys before reading.
Imports System.Diagnostics

Public Class Settings
    Implements ISettings

    Private fileSettings As String
    ''' <summary>
    ''' Created at construction so Read and Save never get Nothing; when it is empty, Read still
    ''' loads the file but fills nothing.
    ''' </summary>
    Private internalDictionary As Dictionary(Of String, String) = New Dictionary(Of String, String)
    Private binding As BindingManager = New BindingManager(Me)

    Public Property FileSettingsXml() As String
        Get
            Return fileSettings
        End Get
        Set(value As String)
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
    ''' Questa funzione legge da file di configurazione e stampa
    ''' </summary>
    ''' <remarks>La lettura dovrebbe essere fatta senza passare dalla configurazione di Microsoft</remarks>
    Protected Sub Read() Implements ISettings.Read
        ' Passed ByRef, so the field is replaced by a new dictionary holding the file's value for
        ' each current key; a key absent from the file raises an exception naming it.
        ConfigHelper.ReadConfigFormFile(internalDictionary, fileSettings)
    End Sub

    Protected Sub Save() Implements ISettings.Save
        ' Creates the file with an empty appSettings section when it does not exist, then updates
        ' or appends every entry before saving.
        ConfigHelper.WriteSetting(internalDictionary, fileSettings)
    End Sub

    Protected Function GetDictionary() As Dictionary(Of String, String) Implements ISettings.GetDictionary
        Return internalDictionary
    End Function

    Public Sub StampDictionary(dic As Dictionary(Of String, String)) Implements ISettings.StampDictionary
        For Each sKey As String In dic.Keys
            Debug.WriteLine(sKey + " :" + dic.Item(sKey))
        Next
    End Sub

    Public Sub StampDictionary() Implements ISettings.StampDictionary
        For Each sKey As String In internalDictionary.Keys
            Debug.WriteLine(sKey + " :" + internalDictionary.Item(sKey))
        Next
    End Sub
End Class

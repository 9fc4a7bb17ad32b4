''' <summary>
''' Contract for settings objects handled through string-to-string dictionaries, with separate save
''' and read operations.
''' </summary>
Public Interface ISettings
    Function GetDictionary() As System.Collections.Generic.Dictionary(Of String, String)
    Sub StampDictionary(ByVal dic As System.Collections.Generic.Dictionary(Of String, String))
    Sub StampDictionary()
    Sub Save()
    Sub Read()
End Interface

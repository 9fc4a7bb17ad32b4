''' <summary>
''' Contract for a settings store that can be saved, read back, and exchanged or stamped as a
''' string-to-string dictionary.
''' </summary>
Public Interface ISettings
    Function GetDictionary() As Dictionary(Of String, String)
    Sub StampDictionary(ByVal dic As Dictionary(Of String, String))
    Sub StampDictionary()
    Sub Save()
    Sub Read()
End Interface

''' <summary>
''' Contract for a settings store that is read and saved, converted to a string dictionary, and
''' stamped from a dictionary or with no argument.
''' </summary>
Public Interface ISettings
    Function GetDictionary() As Dictionary(Of String, String)
    Sub StampDictionary(ByVal dic As Dictionary(Of String, String))
    Sub StampDictionary()
    Sub Save()
    Sub Read()
End Interface

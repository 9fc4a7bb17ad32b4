' Declares a settings contract built on string key/value dictionaries, with separate Save and Read
' operations.
Imports System.Collections.Generic

Public Interface ISettings
    Function GetDictionary() As Dictionary(Of String, String)
    Sub StampDictionary(dic As Dictionary(Of String, String))
    Sub StampDictionary()
    Sub Save()
    Sub Read()
End Interface

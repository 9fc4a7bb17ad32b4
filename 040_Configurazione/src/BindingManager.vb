' Binds the public properties of an object implementing ISettings to that object's string
' dictionary through reflection. Read and Write each copy the property values into the dictionary,
' call the matching ISettings load or save step, and then copy the dictionary values back into the
' properties, so the constructor must run first to fill the fields.
Option Compare Text
Imports System.Collections.Generic
Friend Class BindingManager
    Private settingsClass As [Object]
    Private dictionaryClass As Dictionary(Of String, [String])
    Private properties() As System.Reflection.PropertyInfo
    Private propertyInf As System.Reflection.PropertyInfo
    Private ISett As ISettings
    Public Sub New(ByVal obj As [Object])
        initFields(obj)
    End Sub

    Public Sub Read()
        InitDictionary()
        ISett.Read()
        InitClass()
    End Sub

    Public Sub Write()
        InitDictionary()
        ISett.Save()
        InitClass()
    End Sub

    Private Sub InitDictionary()
        For Each p As System.Reflection.PropertyInfo In properties
            propertyInf = settingsClass.[GetType]().GetProperty(p.Name)
            ' Add runs only while the dictionary is empty, so only for the first key; every later
            ' key goes through the indexer, which adds or overwrites, so repeated calls never
            ' raise a duplicate-key error.
            If dictionaryClass.Count = 0 Then
                dictionaryClass.Add(p.Name, propertyInf.GetValue(ISett, Nothing))
            Else
                dictionaryClass(p.Name) = propertyInf.GetValue(ISett, Nothing)
            End If
        Next
    End Sub

    Public Sub InitClass()
        For Each p As System.Reflection.PropertyInfo In properties
            propertyInf = settingsClass.[GetType]().GetProperty(p.Name)

            ' Boolean properties go through CBool because the dictionary holds text; every
            ' property name must be a key in the dictionary or the lookup throws.
            If p.PropertyType.Name = "Boolean" Then
                propertyInf.SetValue(ISett, CBool(ISett.GetDictionary()(p.Name)), Nothing)
            Else
                propertyInf.SetValue(ISett, ISett.GetDictionary()(p.Name), Nothing)
            End If
        Next
    End Sub

    Private Sub initFields(ByVal obj As [Object])
        settingsClass = obj
        ISett = CType(settingsClass, ISettings)
        properties = settingsClass.[GetType]().GetProperties()
        dictionaryClass = ISett.GetDictionary()
    End Sub

End Class

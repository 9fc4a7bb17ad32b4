' Copies a settings object's public properties into its string dictionary and back, so that
' ISettings can load or save that dictionary. Read and Write run the same three steps: properties
' into the dictionary, then the load or save, then dictionary values back into the properties.
' Keys are the property names, found by reflection on the object's runtime type.
Imports System.Reflection
Imports System.Collections.Generic

Class BindingManager
    Private settingsClass As Object
    Private dictionaryClass As Dictionary(Of String, String)
    Private properties() As PropertyInfo
    Private propertyInf As PropertyInfo
    Private ISett As ISettings

    Public Sub New(ByVal obj As Object)
        initFields(obj)
    End Sub

    ''' <summary>
    ''' Properties are copied first so that every property name becomes a key, because the load only
    ''' fills keys already in the dictionary.
    ''' </summary>
    Public Sub Read()
        Me.InitDictionary()
        ISett.Read()
        Me.InitClass()
    End Sub

    Public Sub Write()
        Me.InitDictionary()
        ISett.Save()
        Me.InitClass()
    End Sub

    Private Sub InitDictionary()
        For Each prop As PropertyInfo In properties
            propertyInf = settingsClass.GetType().GetProperty(prop.Name)
            If dictionaryClass.Count = 0 Then
                dictionaryClass.Add(prop.Name, CType(propertyInf.GetValue(ISett, Nothing), String))
            Else
                dictionaryClass.Item(prop.Name) = CType(propertyInf.GetValue(ISett, Nothing), String)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Fetches GetDictionary on every step rather than using dictionaryClass, so it sees a
    ''' dictionary that the load put in place of the old one.
    ''' </summary>
    Public Sub InitClass()
        For Each prop As PropertyInfo In properties
            propertyInf = settingsClass.GetType().GetProperty(prop.Name)
            If prop.PropertyType.Name = "Boolean" Then
                Try
                    ' If CBool cannot parse the text, or the key is missing, the property is set
                    ' to False.
                    propertyInf.SetValue(ISett, CBool(ISett.GetDictionary().Item(prop.Name)), Nothing)
                Catch
                    propertyInf.SetValue(ISett, False, Nothing)
                End Try
            Else
                Try
                    propertyInf.SetValue(ISett, ISett.GetDictionary().Item(prop.Name), Nothing)
                Catch
                    propertyInf.SetValue(ISett, "", Nothing)
                End Try
            End If
        Next
    End Sub

    Private Sub initFields(ByVal obj As Object)
        settingsClass = obj
        ISett = CType(settingsClass, ISettings)
        properties = settingsClass.GetType().GetProperties()
        dictionaryClass = ISett.GetDictionary
    End Sub

End Class

Class BindingManager
    Private settingsClass As Object
    Private dictionaryClass As Dictionary(Of String, String)
    Private properties As Reflection.PropertyInfo()
    Private propertyInf As Reflection.PropertyInfo
    Private ISett As ISettings

    ''' <summary>
    ''' The object is kept both as Object and as ISettings, so it must implement ISettings or the
    ''' assignment fails with a cast error.
    ''' </summary>
    Sub New(ByVal obj As Object)
        initFields(obj)
    End Sub

    ''' <summary>
    ''' Current property values are copied into the dictionary, ISett.Read runs, and the dictionary
    ''' values are then written back onto the properties.
    ''' </summary>
    Sub Read()
        InitDictionary()
        ISett.Read()
        InitClass()
    End Sub

    ''' <summary>
    ''' Same sequence as Read, so Save runs after the properties have been copied into the
    ''' dictionary.
    ''' </summary>
    Sub Write()
        InitDictionary()
        ISett.Save()
        InitClass()
    End Sub

    Private Sub InitDictionary()
        dictionaryClass = ISett.GetDictionary()
        For Each prp In properties
            propertyInf = settingsClass.GetType().GetProperty(prp.Name)
            ' Add runs only while the dictionary is empty, which is the first property; later ones
            ' are set by key.
            If dictionaryClass.Count = 0 Then
                dictionaryClass.Add(prp.Name, propertyInf.GetValue(ISett, Nothing))
            Else
                dictionaryClass(prp.Name) = propertyInf.GetValue(ISett, Nothing)
            End If
        Next
    End Sub

    Public Sub InitClass()
        For Each prp In properties
            propertyInf = settingsClass.GetType().GetProperty(prp.Name)
            ' Dictionary values are strings, so Boolean properties go through CBool ("True"
            ' becomes True); other properties receive the string unchanged.
            If prp.PropertyType.Name = "Boolean" Then
                propertyInf.SetValue(ISett, CBool(ISett.GetDictionary()(prp.Name)), Nothing)
            Else
                propertyInf.SetValue(ISett, ISett.GetDictionary()(prp.Name), Nothing)
            End If
        Next
    End Sub

    Private Sub initFields(ByVal obj As Object)
        settingsClass = obj
        ISett = settingsClass
        properties = settingsClass.GetType().GetProperties()
        dictionaryClass = ISett.GetDictionary()
    End Sub
End Class

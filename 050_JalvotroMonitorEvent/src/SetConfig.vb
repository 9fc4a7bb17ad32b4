Imports Microsoft.VisualBasic
Imports System.Collections.Generic
Imports System.IO
Imports System.Windows.Forms
Imports System.Security.Cryptography

Imports System
Imports System.Xml
Imports Microsoft.Win32


Public Class SetConfig
    Shared mJalvotroAppDomain As String

    ''' <summary>
    ''' Chiavi di configurazione per il servizio web di notifiche del TeamPortal
    ''' </summary>
    Public Shared TeamPortalWsNotificheConfigKeys As String() = { _
            "TeamPortal.Notifiche.ENABLED", _
            "TeamPortal.Notifiche.wsEndPoint", _
            "TeamPortal.Notifiche.wsUserName", _
            "TeamPortal.Notifiche.wsPassword", _
            "TeamPortal.Notifiche.NumeroMaxMessaggiDaProcessare", _
            "TeamPortal.Notifiche.IdProgramma" _
    }

    ''' <summary>
    ''' ritorna il numero di elementi di un nodo
    ''' </summary>
    ''' <param name="elementParent">elemento padre</param>
    ''' <param name="configFile">files di configurazione</param>
    ''' <returns>numero di elementi figli</returns>
    Shared Function ChildNumber(ByVal elementParent As String, ByVal configFile As String) As Integer
        Dim xmlDoc As New XmlDocument

        Try
            xmlDoc.Load(configFile)
        Catch ex As Exception
            Throw
        End Try

        Return xmlDoc.DocumentElement(elementParent).ChildNodes.Count
    End Function

    ''' <summary>
    ''' aggiorna o inserisce nodi sotto il nodo parent
    ''' </summary>
    ''' <param name="elementName">nodo padre sotto il quale cercare</param>
    ''' <param name="attributeName">chiave del nodo</param>
    ''' <param name="attributeValue">nuovo valore del nodo del nodo figlio</param>
    ''' <param name="configFile">file di esecuzione</param>
    Shared Sub UpdateAppSettings(ByVal elementName As String, ByVal attributeName As String, ByVal attributeValue As String, ByVal configFile As String, ByVal configtype As Integer)
        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(configFile)
        Dim xmlNodes As XmlNodeList = xmlDoc.GetElementsByTagName(elementName)


        For Each node As XmlNode In xmlNodes
            If node.Attributes("type").Value = configtype Then
                node.Attributes(attributeName).Value = attributeValue
            End If

        Next
        xmlDoc.Save(configFile)

    End Sub
    ''' <summary>
    ''' ritorna tutte le stringhe di connessione elencate nel file
    ''' </summary>
    ''' <param name="configFile">path file di configurazione</param>
    ''' <returns>una collection-array di stringhe di connessione</returns>
    Shared Function getAllConStrings(ByVal configFile As String) As ArrayList
        Dim xmlDoc As New XmlDocument
        Dim listStr As New ArrayList
        Try
            xmlDoc.Load(configFile)
            Dim nodelist As XmlNodeList = xmlDoc.DocumentElement("connectionStrings").ChildNodes
            If nodelist.Count > 0 Then
                For Each child As XmlNode In nodelist
                    listStr.Add(child.Attributes("connectionString").Value)
                Next
            End If
        Catch ex As Exception
        End Try
        Return listStr
    End Function

    ''' <summary>
    ''' Aggiorna i dati relativi all'ultima esecuzione del servizio
    ''' </summary>
    ''' <param name="keyValue">chiave dell'ultima esecuzione aggiornata</param>
    ''' <param name="newdata">nuovo valore dell'ultima esecuzione</param>
    ''' <param name="configFile">path file di configurazione</param>
    Shared Sub UpdateLastExec(ByVal keyValue As String, ByVal newdata As String, ByVal configFile As String)

        Dim xdoc As New XmlDocument
        xdoc.Load(configFile)
        For Each element As XmlElement In xdoc.DocumentElement
            If element.Name = "appSettings" Then
                For Each child As XmlNode In element.ChildNodes

                    If child.Attributes(0).Value = keyValue Then
                        child.Attributes(1).Value = newdata
                    End If
                Next
            End If
        Next
        xdoc.Save(configFile)

    End Sub

    ''' <summary>
    ''' rimuove tutti gli elementi dal tag parent
    ''' </summary>
    ''' <param name="elementParent">il tag padre</param>
    ''' <param name="configFile">path file di configurazione</param>
    Shared Sub RemoveAllElement(ByVal elementParent As String, ByVal configFile As String)
        Dim xdoc As New XmlDocument
        xdoc.Load(configFile)
        For Each element As XmlElement In xdoc.DocumentElement
            If element.Name = elementParent Then
                For Each child As XmlNode In element.ChildNodes
                    element.RemoveAll()
                Next

            End If
        Next

        xdoc.Save(configFile)
    End Sub

    ''' <summary>
    ''' rimuove tutte le chiavi del servizio specificato
    ''' </summary>
    ''' <param name="elementParent">il nodo padre interessato all'operazione</param>
    ''' <param name="serviceName">nome del servizio</param>
    ''' <param name="configFile">path del file di configurazione</param>
    Shared Sub RemoveServiceElements(ByVal elementParent As String, ByVal serviceName As String, ByVal configFile As String)
        Dim xdoc As New XmlDocument

        xdoc.Load(configFile)

        Select Case serviceName
            Case "MonitorEventi"
                For Each el As XmlNode In xdoc.SelectNodes("//configuration/appSettings/add").Cast(Of XmlNode)().ToList()
                    If el.Attributes(0).Value = "notice1" Or el.Attributes(0).Value = "timer1" Or _
                    el.Attributes(0).Value = "lastExecution1" Or el.Attributes(0).Value = "notice2" Or _
                    el.Attributes(0).Value = "timer2" Or el.Attributes(0).Value = "lastExecution2" Or _
                    el.Attributes(0).Value = "fileLogName" Or el.Attributes(0).Value = "fileLogMonthsPreserve" Then
                        el.ParentNode.RemoveChild(el)
                    End If
                Next
            Case "Dramelia"
                For Each el As XmlNode In xdoc.SelectNodes("//configuration/appSettings/add").Cast(Of XmlNode)().ToList()
                    If el.Attributes(0).Value = "drameliaMode" Or el.Attributes(0).Value = "drameliaTimer" Or _
                    el.Attributes(0).Value = "drameliaLastExec" Or el.Attributes(0).Value = "drameliaLog" Then
                        el.ParentNode.RemoveChild(el)
                    End If
                Next
            Case "ServiceBus"
                For Each el As XmlNode In xdoc.SelectNodes("//configuration/appSettings/add").Cast(Of XmlNode)().ToList()
                    If el.Attributes(0).Value = "sbMode" Or el.Attributes(0).Value = "sbTimer" Or _
                    el.Attributes(0).Value = "sbLastExec" Or el.Attributes(0).Value = "fileLogName" Then
                        el.ParentNode.RemoveChild(el)
                    End If
                Next
        End Select

        xdoc.Save(configFile)
    End Sub

    ''' <summary>
    ''' rimuove il nodo per specificato parent e tag
    ''' </summary>
    ''' <param name="elementParent">il tag padre</param>
    ''' <param name="configFile">path file di configurazione</param>
    ''' <param name="tagName">il tag figlio</param>


    Shared Sub RemoveElementByTagName(ByVal elementParent As String, ByVal configFile As String, ByVal tagName As String)
        Dim xdoc As New XmlDocument
        xdoc.Load(configFile)
        For Each elemnt As XmlElement In xdoc.DocumentElement
            If elemnt.Name = elementParent Then
                For Each child As XmlNode In elemnt.ChildNodes
                    If child.Name = tagName Then
                        elemnt.RemoveChild(child)
                        Exit For
                    End If

                Next
            End If
        Next

        xdoc.Save(configFile)
    End Sub
    Public Shared Function readConfigBool(ByVal config As SortedDictionary(Of String, String), ByVal key As String, ByVal defaultIf As Boolean) As Boolean
        Try
            Dim val As String
            val = config.Item(key)
            If String.IsNullOrEmpty(val) Then
                Return defaultIf
            End If
            Return Boolean.Parse(val)
        Catch ex As Exception
            Return defaultIf
        End Try
    End Function
    Public Shared Function readConfigString(ByVal config As SortedDictionary(Of String, String), ByVal key As String, ByVal defaultIf As String) As String
        Try
            Dim val As String
            val = config.Item(key)
            If String.IsNullOrEmpty(val) Then
                Return defaultIf
            End If
            Return val
        Catch ex As Exception
            Return defaultIf
        End Try
    End Function

    ''' <summary>
    ''' ritorna un dizionario di valori di configurazione corrispondenti alle chiavi e al tag specificati
    ''' </summary>
    ''' <param name="epar">il tag padre</param>
    ''' <param name="configFile">path file di configurazione</param>
    ''' <param name="keys">Le chiavi di configurazione che vogliamo ottenere</param>
    Shared Function GetKeyValueElementsByKeys(ByVal epar As String, ByVal configFile As String, ByVal keys As String()) As SortedDictionary(Of String, String)
        Dim keys_da_trovare As List(Of String) = New List(Of String)
        keys_da_trovare.AddRange(keys)
        Dim xdoc As New XmlDocument
        Dim listStr As New SortedDictionary(Of String, String)
        xdoc.Load(configFile)
        For Each elem As XmlElement In xdoc.DocumentElement
            If elem.Name = epar And elem.ChildNodes.Count > 0 Then
                For Each child As XmlNode In elem.ChildNodes
                    Dim found As Boolean = False
                    Dim childKey As Object = child.Attributes("key").Value
                    For Each k As String In keys
                        If childKey = k Then
                            ' La chiave corrisponde
                            listStr.Add(k, child.Attributes("value").Value)
                            keys_da_trovare.Remove(k)
                            found = True
                            Exit For
                        End If
                    Next
                Next
            End If
        Next
        For Each k As String In keys_da_trovare
            listStr.Add(k, String.Empty)
        Next
        Return listStr
    End Function

    ''' <summary>
    ''' ritorna un array di valori di configurazione corrispondenti al tag ed al servizio specificati
    ''' </summary>
    ''' <param name="elementParent">il tag padre</param>
    ''' <param name="serviceName">il nome del servizio</param>
    ''' <param name="configFile">path file di configurazione</param>
    Shared Function GetAllElementsByService(ByVal elementParent As String, ByVal serviceName As String, ByVal configFile As String) As ArrayList
        Dim xdoc As New XmlDocument
        Dim listStr As New ArrayList
        xdoc.Load(configFile)
        For Each element As XmlElement In xdoc.DocumentElement
            If element.Name = elementParent And element.ChildNodes.Count > 0 Then
                Select Case serviceName
                    Case "MonitorEventi"
                        For Each child As XmlNode In element.ChildNodes
                            If child.Attributes("key").Value = "notice1" Or child.Attributes("key").Value = "timer1" Or _
                              child.Attributes("key").Value = "lastExecution1" Or child.Attributes("key").Value = "notice2" Or _
                              child.Attributes("key").Value = "timer2" Or child.Attributes("key").Value = "lastExecution2" Or _
                              child.Attributes("key").Value = "fileLogName" Or child.Attributes("key").Value = "fileLogMonthsPreserve" Then
                                listStr.Add(child.Attributes("value").Value)
                            End If

                        Next
                    Case "Dramelia"
                        For Each child As XmlNode In element.ChildNodes
                            If child.Attributes("key").Value = "drameliaMode" Or child.Attributes("key").Value = "drameliaTimer" Or _
                              child.Attributes("key").Value = "drameliaLastExec" Or child.Attributes("key").Value = "drameliaLog" Then
                                listStr.Add(child.Attributes("value").Value)
                            End If

                        Next
                    Case "ServiceBus"
                        For Each child As XmlNode In element.ChildNodes
                            If child.Attributes("key").Value = "sbMode" Or child.Attributes("key").Value = "sbTimer" Or _
                              child.Attributes("key").Value = "sbLastExec" Or child.Attributes("key").Value = "fileLogName" Then
                                listStr.Add(child.Attributes("value").Value)
                            End If

                        Next
                End Select
            End If
        Next

        Return listStr
    End Function

    ''' <summary>
    ''' restituisce tutti i valori del tag specificato
    ''' </summary>
    ''' <param name="elementParent">il tag padre</param>
    ''' <param name="configFile">path file di configurazione</param>
    ''' <returns>una collection-array di stringhe</returns>
    Shared Function GetAllElement(ByVal elementParent As String, ByVal configFile As String) As ArrayList
        Dim xdoc As New XmlDocument
        Dim listStr As New ArrayList
        xdoc.Load(configFile)
        For Each element As XmlElement In xdoc.DocumentElement
            If element.Name = elementParent AndAlso element.ChildNodes.Count > 0 Then
                For Each child As XmlNode In element.ChildNodes
                    listStr.Add(child.Attributes("value").Value)
                Next

            End If
        Next

        Return listStr
    End Function

    ''' <summary>
    ''' restituisce la prima chiave della sezione appSettings
    ''' </summary>
    ''' <param name="configFile">il path del file di configurazione</param>
    Shared Function GetNoticeNumber(ByVal configFile As String) As String
        Dim xdoc As New XmlDocument
        Dim listStr As New ArrayList
        xdoc.Load(configFile)
        For Each element As XmlElement In xdoc.DocumentElement
            If element.Name = "appSettings" AndAlso element.ChildNodes.Count > 0 Then
                For Each child As XmlNode In element.ChildNodes
                    listStr.Add(child.Attributes("key").Value)
                Next

            End If
        Next

        Return listStr(0)
    End Function

    ''' <summary>
    ''' aggiunge un nuovo elemento notice al file di configurazione
    ''' </summary>
    ''' <param name="timer">timer esecuzione del comando</param>
    ''' <param name="fileName">path file dove scrivere il log del comando</param>
    ''' <param name="typeN">il tipo di notifica inviata all'avvio del comando</param>
    ''' <param name="lastEx">data e ora dell'ultima esecuzione del comando</param>
    ''' <param name="parentElement">Il nodo padre dove inserisce il nodo</param>
    ''' <param name="configFile">path file di configurazione</param>
    Shared Sub AddConfigNotice(ByVal timer As String, ByVal fileName As String, ByVal typeN As String, _
                               ByVal lastEx As String, ByVal parentElement As String, ByVal configFile As String)
        Dim xDoc As New XmlDocument
        xDoc.Load(configFile)
        Dim elem As XmlElement = xDoc.CreateElement("notice")
        Dim attFName As XmlAttribute = xDoc.CreateAttribute("fileLogName")
        Dim attTim As XmlAttribute = xDoc.CreateAttribute("timer")
        Dim attTyp As XmlAttribute = xDoc.CreateAttribute("type")
        Dim attLE As XmlAttribute = xDoc.CreateAttribute("lastExecution")
        attFName.Value = fileName
        attTim.Value = timer
        attTyp.Value = typeN
        attLE.Value = lastEx
        elem.Attributes.Append(attTyp)
        elem.Attributes.Append(attTim)
        elem.Attributes.Append(attLE)
        elem.Attributes.Append(attFName)
        xDoc.DocumentElement.Item(parentElement).AppendChild(elem)
        xDoc.Save(configFile)
    End Sub

    ''' <summary>
    ''' aggiunge elemento contenente una chiave e valore di connessione
    ''' </summary>
    ''' <param name="key">chiave da inserire</param>
    ''' <param name="value">dato associato</param>
    ''' <param name="parentElement">elemento padre</param>
    ''' <param name="configFile">path file di configurazione</param>
    Shared Sub AddKeyValue(ByVal key As String, ByVal value As String, ByVal parentElement As String, ByVal configFile As String)
        Dim xDoc As New XmlDocument
        xDoc.Load(configFile)
        Dim elem As XmlElement = xDoc.CreateElement("add")
        Dim Attkey As XmlAttribute = xDoc.CreateAttribute("key")
        Dim attval As XmlAttribute = xDoc.CreateAttribute("value")

        Attkey.Value = key
        attval.Value = value

        elem.Attributes.Append(Attkey)
        elem.Attributes.Append(attval)
        xDoc.DocumentElement.Item(parentElement).AppendChild(elem)
        xDoc.Save(configFile)

    End Sub


    Shared Sub addNewConnectionString(ByVal namedb As String, ByVal connString As String, ByVal configFile As String)
        Dim xDoc As New XmlDocument
        xDoc.Load(configFile)
        Dim elem As XmlElement = xDoc.CreateElement("add")
        Dim Attkey As XmlAttribute = xDoc.CreateAttribute("name")
        Dim attval As XmlAttribute = xDoc.CreateAttribute("connectionString")

        Attkey.Value = namedb
        attval.Value = connString

        elem.Attributes.Append(Attkey)
        elem.Attributes.Append(attval)
        xDoc.DocumentElement.Item("connectionStrings").AppendChild(elem)
        xDoc.Save(configFile)

    End Sub


    Shared Function XOREncryption(ByVal CodeKey As String, ByVal DataIn As String) As String
        Dim lonDataPtr As Long
        Dim strDataOut As String
        Dim intXOrValue1 As Integer
        Dim intXOrValue2 As Integer

        strDataOut = ""

        For lonDataPtr = 1 To Len(DataIn)
            intXOrValue1 = Asc(Mid$(DataIn, lonDataPtr, 1))
            intXOrValue2 = Asc(Mid$(CodeKey, (lonDataPtr Mod Len(CodeKey)) + 1, 1))
            strDataOut = strDataOut & Chr(intXOrValue1 Xor intXOrValue2)
        Next

        XOREncryption = strDataOut

    End Function

    Shared Sub CreateAppConfig(ByVal fileName As String)
        Dim fname As String = fileName
        Dim xdoc As New XmlDocument
        Dim dec As XmlDeclaration
        dec = xdoc.CreateXmlDeclaration("1.0", "utf-8", Nothing)
        xdoc.AppendChild(dec)
        Dim pnode As XmlElement = xdoc.CreateElement("configuration")
        xdoc.AppendChild(pnode)
        Dim appEl As XmlElement = xdoc.CreateElement("appSettings")
        appEl.InnerText = " "
        pnode.AppendChild(appEl)
        Dim conn As XmlElement = xdoc.CreateElement("connectionStrings")
        conn.InnerText = " "
        pnode.AppendChild(conn)
        xdoc.Save(fname)
    End Sub
    Public Shared Property JalvotroAppDomain() As String
        Get
            Return SetConfig.mJalvotroAppDomain
        End Get
        Set(ByVal Value As String)
            SetConfig.mJalvotroAppDomain = Value
        End Set
    End Property

    Shared Function GetElementByName(ByVal elementParent As String, ByVal elementTag As String, ByVal configFile As String) As String
        Dim xdoc As New XmlDocument
        Dim strReturn As String = ""
        xdoc.Load(configFile)
        For Each element As XmlElement In xdoc.DocumentElement
            If element.Name = elementParent AndAlso element.ChildNodes.Count > 0 Then
                For Each child As XmlNode In element.ChildNodes
                    If child.Name = elementTag Then
                        strReturn = child.InnerText

                        Exit For
                    End If

                Next
            End If
        Next
        Return strReturn
    End Function
End Class

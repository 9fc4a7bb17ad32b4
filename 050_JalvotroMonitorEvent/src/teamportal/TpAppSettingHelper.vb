' Reads and writes two appSettings entries, an enabled flag and a URL endpoint, in an XML
' configuration file. The constructor first resets the public fields to defaults. It then loads
' the given file or, if that file is absent, Default.config.xml from the application base
' directory, and copies any matching keys into the public fields. Callers may change tpEnabled and
' tpUrlEndPoint and then call SaveSettings, which writes both back into the same document and
' saves it to the path given to the constructor.
Imports System.Xml

Namespace teamportal
Public Class TpAppSettingHelper

    Public Sub New(configFile As String)
        Me.Initialize()

        _configFile = configFile

        ' With no resolver, loading does not fetch external entities or DTDs referenced by the
        ' file.
        _xmlConfig.XmlResolver = Nothing
        If IO.File.Exists(configFile) Then
            _xmlConfig.Load(configFile)
        Else
            Dim pathBase = System.AppDomain.CurrentDomain.BaseDirectory
            Dim filePath = IO.Path.Combine(pathBase, "Default.config.xml")

            Debug.WriteLine($"TpAppSettingHelper::new:: Caricamento configurazione di default da: {filePath}")
            _xmlConfig.Load(filePath)
        End If

        LoadSettings()

    End Sub

    Private Sub LoadSettings()
        Dim nodes As XmlNodeList
        Dim node As XmlNode

        ' SelectNodes returns an empty list when nothing matches, so an absent key leaves its
        ' exists flag at the initial False; only the first matching add element is read.
        nodes = _xmlConfig.SelectNodes("/configuration/appSettings/add[@key='tportal_enabled']")
        If (nodes IsNot Nothing) Then
            If (nodes.Count > 0) Then
                key_enabled_exists = True
                ' A missing or empty value keeps False; otherwise only "true", trimmed and in any
                ' case, gives True, so " TRUE " is True and "yes" is False.
                Me.tpEnabled = ParseAsBoolean(nodes.Item(0))
            End If
        Else
            key_enabled_exists = False
        End If


        nodes = _xmlConfig.SelectNodes("/configuration/appSettings/add[@key='tportal_urlendpoint']")
        If (nodes IsNot Nothing) Then
            If (nodes.Count > 0) Then
                ' A missing or empty value attribute yields an empty string here, replacing the
                ' default endpoint set by Initialize.
                Me.tpUrlEndPoint = ParseAsString(nodes(0))
                key_urlEndPoint_exists = True
            End If
        Else
            key_urlEndPoint_exists = False
        End If
    End Sub

    Public Sub SaveSettings()
        Dim xBase As XmlNode
        Dim xNodeAdd As XmlNode
        Dim xAttributeValue As XmlAttribute

        ' Requires an existing appSettings element under configuration; only the add elements and
        ' value attributes are created when missing.
        xBase = _xmlConfig.SelectSingleNode("/configuration/appSettings")

        xNodeAdd = xBase.SelectSingleNode("add[@key='tportal_enabled']")
        If (xNodeAdd Is Nothing) Then xNodeAdd = BuildXmlNodeAdd(xBase, "tportal_enabled")
        xAttributeValue = xNodeAdd.Attributes("value")
        If (xAttributeValue Is Nothing) Then xAttributeValue = xNodeAdd.Attributes.Append(_xmlConfig.CreateAttribute("value"))
        ' Boolean.ToString writes "True" or "False", which ParseAsBoolean reads back
        ' case-insensitively.
        xAttributeValue.Value = Me.tpEnabled.ToString

        xNodeAdd = xBase.SelectSingleNode("add[@key='tportal_urlendpoint']")
        If (xNodeAdd Is Nothing) Then xNodeAdd = BuildXmlNodeAdd(xBase, "tportal_urlendpoint")
        xAttributeValue = xNodeAdd.Attributes("value")
        If (xAttributeValue Is Nothing) Then xAttributeValue = xNodeAdd.Attributes.Append(_xmlConfig.CreateAttribute("value"))
        xAttributeValue.Value = Me.tpUrlEndPoint.ToString()

        _xmlConfig.Save(_configFile)
    End Sub

    '<add key="tportal_enabled" value="true" />
    '<add key="tportal_urlendpoint" value="http://localhost:81/ws" />
    Private Function BuildXmlNodeAdd(xBase As XmlNode, keyName As String) As XmlNode
        Dim xNode As XmlNode
        Dim xKey As XmlAttribute
        Dim xValue As XmlAttribute

        ' The new add element goes at the end of appSettings with an empty value attribute that
        ' SaveSettings then fills.
        xNode = _xmlConfig.CreateElement("add")
        xBase.AppendChild(xNode)

        xKey = _xmlConfig.CreateAttribute("key")
        xKey.Value = keyName
        xNode.Attributes.Append(xKey)

        xValue = _xmlConfig.CreateAttribute("value")
        xNode.Attributes.Append(xValue)

        Return xNode
    End Function

    ''' <summary>
    ''' Runs before loading, so any key absent from the file keeps these defaults.
    ''' </summary>
    Private Sub Initialize()
        Me.tpEnabled = False
        Me.tpUrlEndPoint = HttpLocalhostWs_DEFAULT
    End Sub

    Private Function ParseAsString(xmlNode As XmlNode, Optional valDefault As String = "") As String

        Dim xValue As XmlAttribute = xmlNode.Attributes("value")

        If (xValue IsNot Nothing) Then
            Dim val = xValue.Value
            If (Not String.IsNullOrEmpty(val)) Then
                Return val
            End If
        End If
        Return valDefault
    End Function

    Private Function ParseAsBoolean(xmlNode As XmlNode, Optional valDefault As Boolean = False) As Boolean
        Dim xValue As XmlAttribute = xmlNode.Attributes("value")

        If (xValue IsNot Nothing) Then
            Dim val = xValue.Value
            If (Not String.IsNullOrEmpty(val)) Then
                Return "true".Equals(val.Trim, StringComparison.InvariantCultureIgnoreCase)
            End If
        End If
        Return valDefault
    End Function

    Public _configFile As String = String.Empty
    Private key_enabled_exists As Boolean = False
    Private key_urlEndPoint_exists As Boolean = False
    Public tpEnabled As Boolean = False
    Public tpUrlEndPoint As String = String.Empty
    Private _xmlConfig As XmlDocument = New XmlDocument()

    Public Const HttpLocalhostWs_DEFAULT As String = "http://localhost:81/ws"
End Class
End Namespace

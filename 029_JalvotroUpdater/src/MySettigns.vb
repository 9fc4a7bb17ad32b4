''' <summary>
''' Holds the updater's configuration as string and Boolean properties on top of Settings, whose
''' binding stores each public property under its own name in an XML file. Renaming a property
''' therefore changes its key in that file, and the inherited FileSettingsXml is stored alongside
''' the others. The properties only hold their backing fields; loading and saving go through
''' ReadConfig and WriteConfig on the base class.
''' </summary>
Public Class MySettigns
    Inherits Global.JalvotroUpdater.Settings
    ''' <summary>
    ''' Backing fields are not bound themselves; only public properties reach the settings file.
    ''' </summary>
    Private logFile As String
    Private serverPath As String
    Private clientPath As String
    Private clientIp As String
    Private clientPort As String
    Private crystalServerPath As String
    Private crystalClientPath As String
    Private updaterPath As String
    Private iniFile As String
    Private serverIp As String
    Private config As Boolean
    Private settingDictionary As Dictionary(Of String, String)

    Public Sub New(ByVal file As String)
        MyBase.FileSettingsXml = file
    End Sub

    ''' <summary>
    ''' Settings.Read only fills keys already in the dictionary, and none have been added yet, so
    ''' this loads the file but sets no property; ReadConfig fills them.
    ''' </summary>
    Public Sub New(ByVal file As String, ByVal read As Boolean)
        MyBase.FileSettingsXml = file
        If read Then
            MyBase.Read()
        End If
    End Sub

    ''' <summary>
    ''' Saved as the text True or False; if CBool cannot parse the stored text, the property reads
    ''' back False.
    ''' </summary>
    Public Property IsConfigured() As Boolean
        Get
            Return Me.config
        End Get
        Set(ByVal value As Boolean)
            Me.config = value
        End Set
    End Property

    Public Property LandaTiaFileIniPath() As String
        Get
            Return iniFile
        End Get
        Set(ByVal value As String)
            iniFile = value
        End Set
    End Property

    ''' <summary>
    ''' Keys are the property names exactly as written, so this value is stored under
    ''' UpdtaterUpdatePath.
    ''' </summary>
    Public Property UpdtaterUpdatePath() As String
        Get
            Return updaterPath
        End Get
        Set(ByVal value As String)
            updaterPath = value
        End Set
    End Property

    Public Property CrystalPathClient() As String
        Get
            Return crystalClientPath
        End Get
        Set(ByVal value As String)
            crystalClientPath = value
        End Set
    End Property

    Public Property CrystalPathServer() As String
        Get
            Return crystalServerPath
        End Get
        Set(ByVal value As String)
            crystalServerPath = value
        End Set
    End Property

    Public Property LogFilePath() As String
        Get
            Return logFile
        End Get
        Set(ByVal value As String)
            logFile = value
        End Set
    End Property

    Public Property JalvotroServerPath() As String
        Get
            Return serverPath
        End Get
        Set(ByVal value As String)
            serverPath = value
        End Set
    End Property

    Public Property IpClient() As String
        Get
            Return clientIp
        End Get
        Set(ByVal value As String)
            clientIp = value
        End Set
    End Property

    Public Property PortClient() As String
        Get
            Return clientPort
        End Get
        Set(ByVal value As String)
            clientPort = value
        End Set
    End Property

    Public Property JalvotroClientPath() As String
        Get
            Return clientPath
        End Get
        Set(ByVal value As String)
            clientPath = value
        End Set
    End Property

End Class

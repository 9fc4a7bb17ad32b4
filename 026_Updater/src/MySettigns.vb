Imports System.IO

''' <summary>
''' Typed holder for the updater's paths, addresses and the configured flag. The file path is stored
''' in the base class, which reads and saves the key/value dictionary.
''' </summary>
Public Class MySettigns
    Inherits Settings

    'Path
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

    'Flags
    Private config As Boolean

    'Dictionary
    Private settingDictionary As Dictionary(Of String, String)

    ''' <summary>
    ''' This constructor does not touch the file.
    ''' </summary>
    Public Sub New(file As String)
        Me.FileSettingsXml = file
    End Sub

    Public Sub New(file As String, read As Boolean)
        Me.FileSettingsXml = file
        ' Read loads the file, so it must exist and be valid XML. Only keys already present in the
        ' base dictionary are fetched.
        If read = True Then
            Me.Read()
        End If
    End Sub

    ''' <summary>
    ''' These properties only hold values in fields. Nothing here validates them or writes them to
    ''' the file.
    ''' </summary>
    Public Property IsConfigured() As Boolean
        Get
            Return config
        End Get
        Set(value As Boolean)
            config = value
        End Set
    End Property



    Public Property LandaTiaFileIniPath() As String
        Get
            Return iniFile
        End Get
        Set(value As String)
            iniFile = value
        End Set
    End Property


    Public Property UpdtaterUpdatePath() As String
        Get
            Return updaterPath
        End Get
        Set(value As String)
            updaterPath = value
        End Set
    End Property

    Public Property CrystalPathClient() As String
        Get
            Return crystalClientPath
        End Get
        Set(value As String)
            crystalClientPath = value
        End Set
    End Property

    Public Property CrystalPathServer() As String
        Get
            Return crystalServerPath
        End Get
        Set(value As String)
            crystalServerPath = value
        End Set
    End Property


    ''' <summary>
    ''' Ritorna e setta il path Jalvotro del file di log
    ''' </summary>
    ''' <returns>String Jalvotro del path Log</returns>
    ''' <remarks></remarks>
    Public Property LogFilePath() As String
        Get
            Return logFile
        End Get
        Set(value As String)
            logFile = value
        End Set
    End Property


    ''' <summary>
    ''' Ritorna e setta il path Jalvotro del server
    ''' </summary>
    ''' <returns>String Jalvotro del path serve</returns>
    ''' <remarks></remarks>
    Public Property JalvotroServerPath() As String
        Get
            Return serverPath
        End Get
        Set(value As String)
            serverPath = value
        End Set
    End Property

    ''' <summary>
    ''' Ritorna e setta l'IP Jalvotro del Client
    ''' </summary>
    ''' <returns>String Jalvotro dell'IP del Client</returns>
    ''' <remarks></remarks>
    Public Property IpClient() As String
        Get
            Return clientIp
        End Get
        Set(value As String)
            clientIp = value
        End Set
    End Property


    ''' <summary>
    ''' Ritorna e setta la porta Jalvotro del client
    ''' </summary>
    ''' <returns>String Jalvotro della porta del client</returns>
    ''' <remarks></remarks>
    Public Property PortClient() As String
        Get
            Return clientPort
        End Get
        Set(value As String)
            clientPort = value
        End Set
    End Property

    ''' <summary>
    ''' Ritorna e setta il path Jalvotro del client
    ''' </summary>
    ''' <returns>Jalvotro String del path client</returns>
    ''' <remarks></remarks>
    Public Property JalvotroClientPath() As String
        Get
            Return clientPath
        End Get
        Set(value As String)
            clientPath = value
        End Set
    End Property


End Class

''' <summary>
''' Launcher of type BROWSER. A URL given through OpenWithUrl or the URL property is passed to the
''' program as AdditionalParameters.
''' </summary>
<ComClass(CLSFW_APPLICATION_BROWSER.ClassId, CLSFW_APPLICATION_BROWSER.InterfaceId, CLSFW_APPLICATION_BROWSER.EventsId)> _
Public Class CLSFW_APPLICATION_BROWSER
    Inherits CLSFW_MANAGEDAPPLICATION

    Public Const ClassId As String = "653198a9-c018-458a-abaf-a240d3e81809"
    Public Const InterfaceId As String = "8fed8275-5a2b-4b0e-a987-0ff07d679951"
    Public Const EventsId As String = "778bfca7-f930-4b48-82f8-18df072e8ed6"

    'COM Visible properties

    Public Overrides ReadOnly Property WebMode() As Boolean
        Get
            Return MyBase.WebMode
        End Get

    End Property


    'Property FileToOpen come oggetto file da aprire con il lanciatore
    <System.Runtime.InteropServices.ComVisible(False)> _
    Public Overrides Property FileToOpen() As CLSFW_FILE
        Get
            Return MyBase.FileToOpen
        End Get
        Set(ByVal value As CLSFW_FILE)
            MyBase.FileToOpen = value
        End Set
    End Property

    <System.Runtime.InteropServices.ComVisible(False)> _
    Public Overrides ReadOnly Property ApplicationType() As CLSFW_PUBLICENUM.EnumApplication
        Get
            Return MyBase.ApplicationType
        End Get
    End Property

    Public Overrides ReadOnly Property IsInstalled() As Boolean
        Get
            Return MyBase.IsInstalled
        End Get
    End Property

    Private pURL As String

    ''' <summary>
    ''' The base constructor runs first. The type is then overwritten with BROWSER.
    ''' </summary>
    Public Sub New()
        MyBase.pApplicationType = CLSFW_PUBLICENUM.EnumApplication.BROWSER
    End Sub
    ''' <remarks>Constructor create in VB6 is obsolete in .NET</remarks>
    Friend Sub New(ByVal pRaiseException As Boolean)
        Me.New()
        Me.RaiseException = pRaiseException
    End Sub


    ''' <summary>
    ''' The program that opens http addresses (HKEY_CLASSES_ROOT\http\shell\open\command), without its
    ''' arguments. A Unix client counts as installed and gets no path.
    ''' </summary>
    Protected Overrides Function CheckApplicationPath() As String
        Dim cAppPath As String = ""
        Try
            If Me.IsUnixClient Then
                pIsInstalled = True
                Return ""
            End If
            Registry = New CLSFW_REGISTRY
            cAppPath = Registry.ReadRegistryValue("HKEY_CLASSES_ROOT\http\shell\open\command", "").Trim()
            If cAppPath.StartsWith(Chr(34)) Then
                cAppPath = cAppPath.Substring(1, cAppPath.IndexOf(Chr(34), 1) - 1)
            ElseIf cAppPath.Contains(" ") Then
                cAppPath = cAppPath.Substring(0, cAppPath.IndexOf(" "c))
            End If
            pIsInstalled = (cAppPath <> "")
        Catch ex As Exception
            SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            Throw ex
        End Try
        Return cAppPath
    End Function

    'COM Visible methods
    Public Overloads Sub Dispose()
        Me.Dispose(True)

        GC.SuppressFinalize(Me)
    End Sub
    ''' <summary>
    ''' Open Application
    ''' </summary>
    Public Overrides Overloads Sub Open(Optional ByVal Synchronous As Boolean = False)

        'Inizializzo il flag relativo all'esecuzione sincrona del programma.
        SyncExecute = Synchronous

        'lo metto qui ed anche sotto cosi lo posso leggere in tutte le situaz
        Dim pExeCompleteName As String

        Try
            Me.ResetStatus()

            'Since property WebMode is obsolete the check is on Unix mode
            ' not on WebMode

            If Not Me.IsUnixClient Then

                ' Skipped on a Unix client. pExeCompleteName then stays Nothing and is passed on
                ' as such.
                pExeCompleteName = MyBase.CompleteFileName

            End If

            ' An unset or empty URL leaves AdditionalParameters as it was, so parameters set
            ' directly are not cleared.
            If pURL <> "" Then

                AdditionalParameters = pURL

            End If

            'Se la risorsa applicazione è stata creata dal client (modalita web)
            'e la Working Dir: Root della risorsa appartiene al server allora
            'l'apertura viene delegata al client.
            If Me.Position = CLSFW_PUBLICENUM.EnumResourcePosition.CLIENT Then

                'Apertura di un applicativo che risiede nella working dir della risosrsa client
                'Poossiamo dire, indipendentemente dal valore di Position,
                'che si tratta di modalità WEB
                Me.OpenRemoteApplication(pExeCompleteName)

            Else

                'Apertura di un applicativo nella modalita server
                'quindi o locale o WEB
                Me.OpenApplication(pExeCompleteName)

            End If

        Catch ex As Exception
            Me.SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, _
                 System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name & " : " & _
                 System.Reflection.MethodInfo.GetCurrentMethod.Name & " : " & _
                 ex.Message)

            ' Errors always land in the status. They propagate only when RaiseException is set.
            If Me.RaiseException Then
                Throw ex
            End If
        End Try

    End Sub

    Public Overloads Overrides Sub OpenWithFile(ByVal FileToOpen As CLSFW_FILE, Optional ByVal Synchronous As Boolean = False)

        Try
            Me.ResetStatus()
            ' Me.FileToOpen is the property. The bare name is the parameter, which shadows it.
            Me.FileToOpen = FileToOpen
            Me.Open(Synchronous)

        Catch ex As Exception
            Me.SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, _
                 System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name & " : " & _
                 System.Reflection.MethodInfo.GetCurrentMethod.Name & " : " & _
                 ex.Message)

            If Me.RaiseException Then
                Throw ex
            End If
        End Try

    End Sub

    Public Overrides Overloads Function CopyObject() As CLSFW_VIRTUALRESOURCE
        ' pURL is private to this class and nothing copies it, so the copy starts with no URL.
        Dim obj As New CLSFW_APPLICATION_BROWSER()
        Me.ResetStatus()
        obj.SetPropertyFromResource(Me)
        Return obj
    End Function


    Public Overloads Sub OpenWithUrl(ByVal URL As String, Optional ByVal Synchronous As Boolean = False)
        Me.ResetStatus()
        SyncExecute = Synchronous

        ' The URL stays stored after the call, so a later Open without a URL reuses it.
        pURL = URL
        Open(Synchronous)

    End Sub

    <System.Runtime.InteropServices.ComVisible(False)> _
    Public Overrides Property AdditionalParameters() As String
        Get
            Return MyBase.AdditionalParameters
        End Get
        Set(ByVal value As String)
            MyBase.AdditionalParameters = value
        End Set
    End Property

    Public Property URL() As String
        Get
            Return pURL
        End Get
        Set(ByVal value As String)
            pURL = value
        End Set
    End Property

    <System.Runtime.InteropServices.ComVisible(False)> _
    Public Overrides Property SyncExecute() As Boolean
        Get
            Return MyBase.SyncExecute
        End Get
        Set(ByVal Value As Boolean)
            MyBase.SyncExecute = Value
        End Set
    End Property

    Protected Overrides Overloads Sub Dispose(ByVal disp As Boolean)
        MyBase.Dispose(disp)
    End Sub

#Region "STATUS_MESSAGE"

    Public Overrides ReadOnly Property Status() As CLSFW_PUBLICENUM.EnumStatusType
        Get
            Return MyBase.pStatus.code
        End Get

    End Property

    Public Overrides ReadOnly Property StatusDescription() As String
        Get
            Return MyBase.pStatus.description
        End Get

    End Property

#End Region


    Public Overrides ReadOnly Property CloudMode() As Boolean
        Get

            Return MyBase.CloudMode

        End Get
    End Property
End Class

'''<summary>
''' Gestione scorciatoie excel
'''</summary>
<ComClass(CLSFW_APPLICATION_EXCEL.ClassId, CLSFW_APPLICATION_EXCEL.InterfaceId, CLSFW_APPLICATION_EXCEL.EventsId)> _
Public Class CLSFW_APPLICATION_EXCEL
    Inherits CLSFW_MANAGEDAPPLICATION

#Region "COM Support"
    ''' <summary>
    ''' These identifiers are the fixed class, interface and events GUIDs that the ComClass
    ''' attribute uses to register this type for COM, so COM clients already registered against them
    ''' stop binding if any of them changes.
    ''' </summary>
    Public Const ClassId As String = "8f94d373-54b2-40a4-91bd-d1a57e6d695a"
    Public Const InterfaceId As String = "ea6c34b0-a42c-4c80-afb9-e03c8a52662d"
    Public Const EventsId As String = "3b46b85e-ccaf-4399-a1a9-7bf6c8e0c7a5"
#End Region

    ''' <summary>
    ''' This property and the other simple overrides below only forward to the base class, so their
    ''' behaviour is whatever CLSFW_MANAGEDAPPLICATION defines.
    ''' </summary>
    Public Overrides ReadOnly Property WebMode() As Boolean
        Get
            Return MyBase.WebMode
        End Get
    End Property

    Public Overrides Property FileToOpen() As CLSFW_FILE
        Get
            Return MyBase.FileToOpen
        End Get
        Set(ByVal value As CLSFW_FILE)
            MyBase.FileToOpen = value
        End Set
    End Property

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

    Public Sub New()
        ' The application type is fixed here so that the shared base logic knows it is handling
        ' Excel; CopyObject depends on this constructor to give copies the same type.
        pApplicationType = CLSFW_PUBLICENUM.EnumApplication.MSEXCEL
    End Sub

    ''' <summary>
    ''' This overload first runs the public constructor and then sets RaiseException. That flag
    ''' decides whether Open and OpenWithFile rethrow on failure or only record a status.
    ''' </summary>
    Friend Sub New(ByVal pRaiseException As Boolean)
        Me.New()
        Me.RaiseException = pRaiseException
    End Sub

    ''' <summary>
    ''' The executable path is resolved from the registry. The App Paths entry for excel.exe is
    ''' tried first, then the Path under the Word InstallRoot key of each Office version from 14.0
    ''' down to 9.0, stopping at the first non-empty value.
    ''' </summary>
    Protected Overrides Function CheckApplicationPath() As String
        Dim cAppPath As String

        cAppPath = ""

        Try
            ' On a Unix client the registry is skipped entirely: the application is reported as
            ' installed and an empty path is returned.
            If (Not (IsUnixClient)) Then
                Registry = New CLSFW_REGISTRY
                cAppPath = Registry.ReadRegistryValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\excel.exe", "Path")
                If (cAppPath = "") Then
                    cAppPath = Registry.ReadRegistryValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Office\14.0\Word\InstallRoot", "Path")
                End If
                If (cAppPath = "") Then
                    cAppPath = Registry.ReadRegistryValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Office\12.0\Word\InstallRoot", "Path")
                End If
                If (cAppPath = "") Then
                    cAppPath = Registry.ReadRegistryValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Office\11.0\Word\InstallRoot", "Path")
                End If
                If (cAppPath = "") Then
                    cAppPath = Registry.ReadRegistryValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Office\10.0\Word\InstallRoot", "Path")
                End If
                If (cAppPath = "") Then
                    cAppPath = Registry.ReadRegistryValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Office\9.0\Word\InstallRoot", "Path")
                End If
                ' An empty result after every lookup marks the application as not installed and is
                ' returned as an empty string.
                If (cAppPath = "") Then
                    pIsInstalled = False
                Else
                    pIsInstalled = True
                    ' Plain concatenation means the stored folder must already end with a path
                    ' separator for the full executable name to be valid.
                    cAppPath = cAppPath & "EXCEL.EXE"
                End If
            Else
                pIsInstalled = True
                Return ""
            End If
        Catch ex As Exception
            ' Lookup failures record an unknown-error status and are then rethrown whatever the
            ' RaiseException setting is.
            SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            Throw ex
        End Try

        Return cAppPath

    End Function

    '''ApplicationExit del processo excel non viene gestito
    Public Overloads Sub Dispose()
        ' The status is cleared before the shared disposal, and finalization is suppressed because
        ' the cleanup has already run.
        ResetStatus()
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    '''<summary>
    ''' Primitiva per l' avvio del visualizzatore associato all' oggetto
    '''</summary>
    Public Overrides Sub Open(Optional ByVal Synchronous As Boolean = False)
        Try
            ResetStatus()
            ' The executable path in CompleteFileName is passed to the base launcher. If the
            ' launch fails, callers with RaiseException off see it only through Status and
            ' StatusDescription.
            MyBase.Open(Me.CompleteFileName, Synchronous)
        Catch ex As Exception
            SetStatus(CLSFW_PUBLICENUM.EnumStatusType.IMPOSSIBILE_AVVIARE_EXCEL, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : Impossibile avviare excel - " & ex.Message)
            If RaiseException Then Throw New Exception("CLSFW_APPLICATION_EXCEL: Impossibile avviare Excel, verificarne l' installazione")
        End Try
    End Sub

    '''<summary>
    ''' Primitiva per l' avvio del visualizzatore associato all' oggetto
    ''' Viene passato un file da aprire con Excel
    '''</summary>
    Public Overrides Sub OpenWithFile(ByVal FileToOpen As CLSFW_FILE, Optional ByVal Synchronous As Boolean = False)
        Try
            ResetStatus()
            ' This works like Open, but the given file is also handed to the base launcher so that
            ' Excel opens it.
            MyBase.OpenWithFile(Me.CompleteFileName, FileToOpen, Synchronous)
        Catch ex As Exception
            SetStatus(CLSFW_PUBLICENUM.EnumStatusType.IMPOSSIBILE_AVVIARE_EXCEL, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : Impossibile avviare excel - " & ex.Message)
            If RaiseException Then Throw New Exception("CLSFW_APPLICATION_EXCEL: Impossibile avviare Excel, verificarne l' installazione")
        End Try
    End Sub

    Public Overrides Function CopyObject() As CLSFW_VIRTUALRESOURCE
        ' A new instance gets the Excel type from its constructor and then copies this object's
        ' settings through SetPropertyFromResource.
        Dim pAPP As New CLSFW_APPLICATION_EXCEL
        pAPP.SetPropertyFromResource(CType(Me, CLSFW_MANAGEDAPPLICATION))
        Return pAPP
    End Function

    Public Overrides Property AdditionalParameters() As String
        Get
            Return MyBase.AdditionalParameters
        End Get
        Set(ByVal value As String)
            MyBase.AdditionalParameters = value
        End Set
    End Property

    Public Overrides Property SyncExecute() As Boolean
        Get
            Return MyBase.SyncExecute
        End Get
        Set(ByVal value As Boolean)
            MyBase.SyncExecute = value
        End Set
    End Property

    Protected Overrides Sub Dispose(ByVal disp As Boolean)
        MyBase.Dispose(disp)
    End Sub

    Public Overrides ReadOnly Property Status() As CLSFW_PUBLICENUM.EnumStatusType
        Get
            ' The status code and description are read straight from pStatus, which is filled by
            ' SetStatus and cleared by ResetStatus.
            Return pStatus.code
        End Get
    End Property

    Public Overrides ReadOnly Property StatusDescription() As String
        Get
            Return pStatus.description
        End Get
    End Property

    Public Overrides ReadOnly Property CloudMode() As Boolean
        Get
            Return MyBase.CloudMode
        End Get
    End Property

End Class

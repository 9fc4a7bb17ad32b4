''' <summary>
''' Exposes the server-side variant of the application resource as a COM class, with the base
''' CLSFW_APPLICATION doing the real work. Every property and method here either forwards to MyBase
''' or reads the shared pStatus field, so behaviour matches the base except for identity. What sets
''' it apart is that Position is SERVER from construction onward, including copies made by
''' CopyObject. The Friend constructor runs the public one first, so Position is set before
''' RaiseException.
''' </summary>
<Microsoft.VisualBasic.ComClass(CLSFW_SERVERAPPLICATION.ClassId, CLSFW_SERVERAPPLICATION.InterfaceId, CLSFW_SERVERAPPLICATION.EventsId)> _
Public Class CLSFW_SERVERAPPLICATION
    Inherits CLSFW_APPLICATION

#Region "GUIDs for COM Registration"
    ''' <summary>
    ''' These three GUIDs feed the ComClass attribute and fix the COM class, interface and events
    ''' identities, so changing any of them changes how COM clients find this type.
    ''' </summary>
    Public Const ClassId As String = "3a52e867-5eec-4574-acb6-fc21cc8d82b3"
    Public Const InterfaceId As String = "17d382de-f1f3-4eb1-822e-170c51c3a49d"
    Public Const EventsId As String = "5acc1e2e-ebb2-4208-b027-6b24155e893f"

#End Region

    Public Overrides ReadOnly Property WebMode As Boolean
        Get
            ' Forwards unchanged to the base; this override and the others like it add no
            ' behaviour of their own.
            Return MyBase.WebMode
        End Get
    End Property

    Public Overrides Property FileToOpen As CLSFW_FILE
        Get
            Return MyBase.FileToOpen
        End Get
        Set(value As CLSFW_FILE)
            MyBase.FileToOpen = value
        End Set
    End Property

    Public Overrides ReadOnly Property ApplicationType As CLSFW_PUBLICENUM.EnumApplication
        Get
            Return MyBase.ApplicationType
        End Get
    End Property

#Region "Constructors"
    Sub New()
        ' Marks the resource as server-side; both constructors and CopyObject pass through here.
        Position = CLSFW_PUBLICENUM.EnumResourcePosition.SERVER

    End Sub
    Friend Sub New(pRaiseException As Boolean)
        Me.New()
        ' Runs after the chained parameterless constructor, so Position is already SERVER when
        ' RaiseException is applied.
        Me.RaiseException = pRaiseException
    End Sub
#End Region

#Region "Public methods"
#Region "Overloaded synchronous Open"
    Public Overrides Sub Open(ApplicationPath As String, Optional Synchronous As Boolean = False)
        MyBase.Open(ApplicationPath, Synchronous)
    End Sub
    Public Overrides Sub OpenWithFile(ApplicationPath As String, File As CLSFW_FILE, Optional Synchronous As Boolean = False)
        MyBase.OpenWithFile(ApplicationPath, File, Synchronous)
    End Sub

#End Region
    ''' <summary>
    '''  Release the object.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shadows Sub Dispose()
        ' Disposes through the base with True and then suppresses finalization, so the finalizer
        ' does not run a second time.
        MyBase.Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Public Overrides Function CopyObject() As CLSFW_VIRTUALRESOURCE
        ' Built through the parameterless constructor, so the copy is SERVER before
        ' SetPropertyFromResource receives this instance.
        Dim pAppl As New CLSFW_SERVERAPPLICATION
        pAppl.SetPropertyFromResource(Me)
        Return pAppl
    End Function

#End Region

    Public Overrides Property AdditionalParameters As String
        Get
            Return MyBase.AdditionalParameters
        End Get
        Set(value As String)
            MyBase.AdditionalParameters = value
        End Set
    End Property

    Public Overrides Property SyncExecute As Boolean
        Get
            Return MyBase.SyncExecute
        End Get
        Set(value As Boolean)
            MyBase.SyncExecute = value
        End Set
    End Property

    Public Overrides ReadOnly Property Status As CLSFW_PUBLICENUM.EnumStatusType
        Get
            ' Reads the shared pStatus field directly rather than going through MyBase.
            Return pStatus.code
        End Get
    End Property

    Public Overrides ReadOnly Property StatusDescription As String
        Get
            Return pStatus.description
        End Get
    End Property

    Public Overrides ReadOnly Property CloudMode As Boolean
        Get
            Return MyBase.CloudMode
        End Get
    End Property
End Class

Imports FWBO_RESOURCE.CLSFW_PUBLICENUM

<Microsoft.VisualBasic.ComClass(CLSFW_SERVERREGISTRY.ClassId, CLSFW_SERVERREGISTRY.InterfaceId, CLSFW_SERVERREGISTRY.EventsId)> _
Public Class CLSFW_SERVERREGISTRY
    Inherits CLSFW_REGISTRY

#Region "GUIDs for COM Registration"
    ''' <summary>
    ''' These GUIDs identify the class to COM clients; changing any of them breaks clients
    ''' registered against the old values.
    ''' </summary>
    Public Const ClassId As String = "e149c657-49ff-44ae-85c9-b46c551c847b"
    Public Const InterfaceId As String = "24aa0ab3-46cf-4078-a625-f7b4e5448e20"
    Public Const EventsId As String = "9f856425-5d43-4fb5-be03-65849b4b19c7"
#End Region

    ''' <summary>
    ''' Overridden only to forward to the base; declaring it here puts it on this class's COM
    ''' interface. The other pass-through members work the same way.
    ''' </summary>
    Public Overrides ReadOnly Property WebMode As Boolean
        Get
            Return MyBase.WebMode
        End Get
    End Property

#Region "Constructors"
    Sub New()
        MyBase.Position = CLSFW_PUBLICENUM.EnumResourcePosition.SERVER

    End Sub
    Friend Sub New(pRaiseException As Boolean)
        Me.New()
        ' Me.New() runs first, so Position is SERVER before RaiseException is set.
        Me.RaiseException = pRaiseException
    End Sub
#End Region

#Region "Public methods"

    ''' <summary>
    ''' Release the object.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shadows Sub Dispose()
        ' Shadows hides rather than overrides, so a caller holding a base-class reference reaches
        ' the base Dispose instead. SuppressFinalize comes after cleanup so the runtime skips
        ' finalizing this instance.
        MyBase.Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Read value of key on window registry.
    ''' </summary>
    ''' <param name="Key">Registry key path to read.</param>
    ''' <param name="ValueName">Registry key value name to read.</param>
    ''' <returns>String value of registry key.</returns>
    ''' <remarks>
    ''' </remarks>
    Public Overrides Function ReadRegistryValue(Key As String, ValueName As String) As String
        Return MyBase.ReadRegistryValue(Key, ValueName)

    End Function
    ''' <summary>
    ''' Change registry valuze of key on window registry.
    ''' </summary>
    ''' <param name="Key">Registry key path to read.</param>
    ''' <param name="ValueName">Registry key value name to read.</param>
    ''' <param name="Value">Registry key value name string value.</param>
    ''' <remarks>Registry.</remarks>
    Public Overrides Sub SetRegistryValue(Key As String, ValueName As String, Value As String)
        MyBase.SetRegistryValue(Key, ValueName, Value)
    End Sub

    Public Overrides Function CopyObject() As CLSFW_VIRTUALRESOURCE
        ' Built through the public constructor, so the copy is a SERVER resource before properties
        ' are taken from this one.
        Dim pswr As New CLSFW_SERVERREGISTRY
        pswr.SetPropertyFromResource(Me)
        Return pswr
    End Function

    Public Overrides Sub SetRegistryValueByType(Key As String, ValueName As String, Value As Object, Type As EnumRegistryType)
        MyBase.SetRegistryValueByType(Key, ValueName, Value, Type)
    End Sub

#End Region

    Public Overrides ReadOnly Property Status As CLSFW_PUBLICENUM.EnumStatusType
        Get
            ' Read from the inherited pStatus field, not through MyBase.Status.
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

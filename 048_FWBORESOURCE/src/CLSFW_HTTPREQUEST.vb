' HTTP request resource. The constructor marks its type and leaves Root and TempRoot empty. Web
' mode, status and cloud mode come from CLSFW_VIRTUALRESOURCE through pass-through overrides,
' which are declared here so that they appear on the class's COM interface.
Imports NLog
Imports FWBO_RESOURCE.CLSFW_PUBLICENUM


<ComClass(CLSFW_HTTPREQUEST.ClassId, CLSFW_HTTPREQUEST.InterfaceId, CLSFW_HTTPREQUEST.EventsId)>
Public Class CLSFW_HTTPREQUEST
    Inherits CLSFW_VIRTUALRESOURCE

    Public Const ClassId As String = "5aa1981a-69f9-41ae-9021-3b520e7800ef"
    Public Const InterfaceId As String = "97f445bc-63c8-4064-bf26-9f2f1ee134df"
    Public Const EventsId As String = "797123dd-26b2-4d3d-82ef-66619b275ed7"

    Public Overrides ReadOnly Property WebMode As Boolean
        Get
            Return MyBase.WebMode()
        End Get
    End Property

    ''' <summary>
    ''' Setup errors become a status and are never thrown. This also holds for the Friend overload,
    ''' because it sets RaiseException only after this constructor has finished.
    ''' </summary>
    Public Sub New()
        Try
            Me.ResourceType = EnumResourceType.HTTPREQUEST

            SetRoot("")
            SetTempRoot("")

        Catch ex As Exception
            SetStatus(EnumStatusType.ERRORE_SCONOSCIUTO, System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name & " : " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " : " & ex.Message)
        End Try
    End Sub
    Friend Sub New(pRaiseException As Boolean)
        Me.New()
        Me.RaiseException = pRaiseException
    End Sub
    ''' <summary>
    ''' The copy starts from a fresh constructor and then takes this resource's properties through
    ''' SetPropertyFromResource.
    ''' </summary>
    Public Overrides Function CopyObject() As CLSFW_VIRTUALRESOURCE
        Dim It = New CLSFW_HTTPREQUEST
        It.SetPropertyFromResource(Me)
        Return It
    End Function

    Public Overrides ReadOnly Property Status As EnumStatusType
        Get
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
            Return MyBase.CloudMode()
        End Get
    End Property

End Class

''' <summary>
''' Holds the descriptive data of a signature device and the certificate on it, all as plain
''' strings: device and smartcard identifiers, validity dates, subject names and issuer names. It
''' also carries a remote flag and a service id. Every value property has a public getter and a
''' Protected Friend setter, so code outside the assembly can only read values that assembly code or
''' a subclass has filled in. Position always reads as CLIENT, and construction switches EnableDebug
''' on.
''' </summary>
<Microsoft.VisualBasic.ComClass(CLSFW_SIGNDEVICE.ClassId, CLSFW_SIGNDEVICE.InterfaceId, CLSFW_SIGNDEVICE.EventsId)> _
Public Class CLSFW_SIGNDEVICE
    Inherits CLSFW_VIRTUALRESOURCE

    ''' <summary>
    ''' Backing fields for the properties below; nothing in this class initialises them, so every
    ''' string starts as Nothing and Remote starts as False until a setter runs.
    ''' </summary>
    Private pDeviceName As String
    Private pSmartCardSerial As String
    Private pValidTo As String
    Private pValidFrom As String
    Private pSerialNumber As String
    Private pCommonName As String
    Private pCountry As String
    Private pSurname As String
    Private pName As String
    Private pIssuerCommonName As String
    Private pIssuerCountry As String
    Private pIssuerOr As String
    Private pIssuerOu As String
    Private pRemote As Boolean
    Private pServiceId As String

#Region "GUIDs for COM Registration"
    ''' <summary>
    ''' These GUIDs feed the ComClass attribute and fix the COM class, interface and events
    ''' identities, so changing any of them changes how COM clients find this type.
    ''' </summary>
    Public Const ClassId As String = "2fadc2d4-6f9b-4261-82c4-e346ca713deb"
    Public Const InterfaceId As String = "73d85b76-677a-4b23-99de-38d0d308e857"
    Public Const EventsId As String = "57799f44-1309-49ed-ba43-231325905005"
#End Region
#Region "Resource Attributes"

    Public Overrides ReadOnly Property WebMode As Boolean
        Get
            Return MyBase.WebMode
        End Get
    End Property

    ''' <summary>
    ''' Shadows the base Position with a value fixed to CLIENT, and its getter never consults the
    ''' base field. Code that reaches the object through a base-typed reference sees the base
    ''' property instead, which holds CLIENT only after this setter has run.
    ''' </summary>
    Public Shadows Property Position As CLSFW_PUBLICENUM.EnumResourcePosition
        Get
            Return CLSFW_PUBLICENUM.EnumResourcePosition.CLIENT
        End Get
        Protected Friend Set(value As CLSFW_PUBLICENUM.EnumResourcePosition)
            ' Ignores the value passed in and always stores CLIENT in the base, so a caller asking
            ' for SERVER still gets CLIENT.
            MyBase.Position = CLSFW_PUBLICENUM.EnumResourcePosition.CLIENT
        End Set
    End Property

    ''' <summary>
    ''' Signature device name
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DeviceName As String
        Get
            Return pDeviceName
        End Get
        Protected Friend Set(value As String)
            ' This setter and the others like it are Protected Friend, so only this assembly or a
            ' derived class can fill device data, and external COM callers see it as read-only.
            pDeviceName = value
        End Set
    End Property
    ''' <summary>
    ''' Smartcard serial number
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SmartCardSerial As String
        Get
            Return pSmartCardSerial
        End Get
        Protected Friend Set(value As String)
            pSmartCardSerial = value
        End Set
    End Property
    ''' <summary>
    ''' Certificate valid to date
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ValidTo As String
        Get
            Return pValidTo
        End Get
        Protected Friend Set(value As String)
            ' Validity dates are kept as raw strings with no parsing or range check, so their
            ' format is whatever the filling code supplies, and ValidFrom is not checked against
            ' ValidTo.
            pValidTo = value
        End Set
    End Property
    ''' <summary>
    ''' Certificate valid from date
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ValidFrom As String
        Get
            Return pValidFrom
        End Get
        Protected Friend Set(value As String)
            pValidFrom = value
        End Set
    End Property
    ''' <summary>
    ''' Certificate serial number
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SerialNumber As String
        Get
            Return pSerialNumber
        End Get
        Protected Friend Set(value As String)
            pSerialNumber = value
        End Set
    End Property
    ''' <summary>
    ''' Certificate common name
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CommonName As String
        Get
            Return pCommonName
        End Get
        Protected Friend Set(value As String)
            pCommonName = value
        End Set
    End Property
    ''' <summary>
    ''' Certificate country
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Country As String
        Get
            Return pCountry
        End Get
        Protected Friend Set(value As String)
            pCountry = value
        End Set
    End Property
    ''' <summary>
    ''' Certificate surname
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Surname As String
        Get
            Return pSurname
        End Get
        Protected Friend Set(value As String)
            pSurname = value
        End Set
    End Property
    ''' <summary>
    ''' Certificate name
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Name As String
        Get
            Return pName
        End Get
        Protected Friend Set(value As String)
            pName = value
        End Set
    End Property

    ''' <summary>
    ''' Certificate issuer common name
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IssuerCommonName As String
        Get
            Return pIssuerCommonName
        End Get
        Protected Friend Set(value As String)
            pIssuerCommonName = value
        End Set
    End Property
    ''' <summary>
    ''' Certificate issuer country
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IssuerCountry As String
        Get
            Return pIssuerCountry
        End Get
        Protected Friend Set(value As String)
            pIssuerCountry = value
        End Set
    End Property
    ''' <summary>
    ''' Certificate issuer organization
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IssuerOrganization As String
        Get
            ' Backed by pIssuerOr; the public name spells out Organization while the field keeps
            ' the short form.
            Return pIssuerOr
        End Get
        Protected Friend Set(value As String)
            pIssuerOr = value
        End Set
    End Property
    ''' <summary>
    ''' Certificate issuer organization unit
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IssuerOrganizationUnit As String
        Get
            Return pIssuerOu
        End Get
        Protected Friend Set(value As String)
            pIssuerOu = value
        End Set
    End Property

#End Region
    Sub New()
        ' Every new instance, including one made by CopyObject, starts with EnableDebug set to
        ' True.
        EnableDebug = True

    End Sub

    Public Overrides Function CopyObject() As CLSFW_VIRTUALRESOURCE
        ' Returns a new instance built by the parameterless constructor, so it has EnableDebug
        ' True, Position CLIENT and every device field at its default. No field of this instance
        ' is carried over.
        Return New CLSFW_SIGNDEVICE
    End Function

#Region "Extended Class attributes"
    ''' <summary>
    ''' True if the device is remote.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Remote As Boolean
        Get
            Return pRemote
        End Get
        Protected Friend Set(value As Boolean)
            ' Remote and ServiceId follow the same pattern as the certificate fields: publicly
            ' readable and set only from inside the assembly or a subclass.
            pRemote = value
        End Set
    End Property
    ''' <summary>
    ''' Id of the signature service
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ServiceId As String
        Get
            Return pServiceId
        End Get
        Protected Friend Set(value As String)
            pServiceId = value
        End Set
    End Property
#End Region

    Public Overrides ReadOnly Property CloudMode As Boolean
        Get
            ' Forwards unchanged to the base value, which this class never sets.
            Return MyBase.CloudMode
        End Get
    End Property

End Class

''' <summary>
''' Holds one string key and one string value, exposed to COM through ComClass. CLSFW_DATA uses it
''' as the element type of its key/value list, and neither property checks its input.
''' </summary>
<ComClass(CLSFW_BASEKEYVAL.ClassId, CLSFW_BASEKEYVAL.InterfaceId, CLSFW_BASEKEYVAL.EventsId)> _
Public Class CLSFW_BASEKEYVAL

    Public Const ClassId As String = "fcfa4208-5345-4505-8ea4-52f5e4751b74"
    Public Const InterfaceId As String = "eac3657c-86aa-4a72-9dd1-bc383c4f3e72"
    Public Const EventsId As String = "4f4c1b42-3bab-40ef-af8a-92d7c76a99c3"


    Private _key As String
    Public Property key As String
        Get
            Return Me._key
        End Get
        Set(value As String)
            Me._key = value
        End Set
    End Property

    Private _value As String
    Public Property value As String
        Get
            Return Me._value
        End Get
        Set(value As String)
            Me._value = value
        End Set
    End Property

End Class

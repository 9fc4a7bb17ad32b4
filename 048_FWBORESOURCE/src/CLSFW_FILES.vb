' Missing own code of the product, written from its callers: the typed COM collection of files, built
' like CLSFW_FOLDERS.
Imports FWBO_RESOURCE.CLSFW_PUBLICENUM

<ComClass(CLSFW_FILES.ClassId, CLSFW_FILES.InterfaceId, CLSFW_FILES.EventsId)>
Public Class CLSFW_FILES
    Inherits CLSFW_RESOURCESCOLLECTION

    Public Const ClassId As String = "0b8d5e62-7f41-4c2a-9e13-8a6f2d4c1e77"
    Public Const InterfaceId As String = "d3a9f1c4-6b27-4e85-a0d2-5c7e9b3f2a88"
    Public Const EventsId As String = "5e2c7a93-1d48-4f6b-b8e0-9f4a6c2d3b99"

    Default Public Shadows ReadOnly Property Item(index As Integer) As CLSFW_FILE
        Get
            Item = MyBase.Item(index)
        End Get
    End Property
    Public Overrides ReadOnly Property Count As Integer
        Get
            Count = MyBase.Count
        End Get
    End Property
    Public Sub New()
        MyBase.New()
    End Sub
    Friend Sub New(pRaiseException As Boolean)
        Me.New()
        Me.RaiseException = pRaiseException
    End Sub
    Public Shadows Sub Add(Element As CLSFW_FILE)
        MyBase.Add(Element)
    End Sub
    Public Overrides Sub Remove(index As Integer)
        MyBase.Remove(index)
    End Sub
    Public Overrides Sub Clear()
        MyBase.Clear()
    End Sub
    Public Overrides ReadOnly Property Status() As EnumStatusType
        Get
            Return pStatus.code
        End Get
    End Property
    Public Overrides ReadOnly Property StatusDescription() As String
        Get
            Return pStatus.description
        End Get
    End Property
End Class

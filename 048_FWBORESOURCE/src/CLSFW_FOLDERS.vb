' Typed collection of folder resources for COM clients. Storage, status and index handling come
' from CLSFW_RESOURCESCOLLECTION, and this class re-declares those members so that COM sees them
' typed as CLSFW_FOLDER.
Imports NLog
Imports FWBO_RESOURCE.CLSFW_PUBLICENUM

<ComClass(CLSFW_FOLDERS.ClassId, CLSFW_FOLDERS.InterfaceId, CLSFW_FOLDERS.EventsId)>
Public Class CLSFW_FOLDERS
    Inherits CLSFW_RESOURCESCOLLECTION

    Public Const ClassId As String = "12b9f074-0b03-4849-b888-743e86ae3e5a"
    Public Const InterfaceId As String = "94d54252-5895-478b-b982-da5e78bff7b8"
    Public Const EventsId As String = "cdf5f76f-4728-4844-9380-f435ca7f16d0"

    ''' <summary>
    ''' Shadows the base indexer to return the element as CLSFW_FOLDER; the index range is whatever
    ''' the base collection accepts.
    ''' </summary>
    Default Public Shadows ReadOnly Property Item(index As Integer) As CLSFW_FOLDER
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
    ''' <summary>
    ''' Lets library code choose whether errors are rethrown after being recorded.
    ''' </summary>
    Friend Sub New(pRaiseException As Boolean)
        Me.New()
        Me.RaiseException = pRaiseException
    End Sub
    ''' <summary>
    ''' Runs Dispose(True) and skips finalization.
    ''' </summary>
    Public Overloads Sub Dispose()
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Public Shadows Sub Add(Element As CLSFW_FOLDER) 'As pubbliche, aggiunte x IF (Bridge COM)
        MyBase.Add(Element)
    End Sub
    Public Overrides Sub Remove(index As Integer) 'As pubbliche, aggiunte x IF (Bridge COM)
        MyBase.Remove(index)
    End Sub
    Public Overrides Sub Clear()
        MyBase.Clear()
    End Sub

    Public Overrides ReadOnly Property Status() As EnumStatusType 'as interfaced
        Get
            Return pStatus.code
        End Get
    End Property
    Public Overrides ReadOnly Property StatusDescription() As String 'as interfaced
        Get
            Return pStatus.description
        End Get
    End Property
End Class

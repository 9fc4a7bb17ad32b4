' Missing own code of the product, written from its callers: the file-system helper that
' CLSFW_CONSTRUCTOR hands out. It gives files and folders located like CLSFW_FILE / CLSFW_FOLDER locate
' them; the longer list of members that only 138_SolraDex's InternalFileSystem calls is left to that
' part's work.
Imports FWBO_RESOURCE.CLSFW_PUBLICENUM

<ComClass(CLSFW_FILESYSTEM.ClassId, CLSFW_FILESYSTEM.InterfaceId, CLSFW_FILESYSTEM.EventsId)>
Public Class CLSFW_FILESYSTEM
    Inherits CLSFW_BASE

    Public Const ClassId As String = "d60a18c4-529f-4e3b-a17d-4f8e0a2c3144"
    Public Const InterfaceId As String = "e71b29d5-63a0-4f4c-b28e-509f1b3d4255"
    Public Const EventsId As String = "f82c3ae6-74b1-405d-839f-61a02c4e5366"

    Public Sub New()
        MyBase.New()
    End Sub

    Friend Sub New(ByVal pRaiseException As Boolean)
        Me.New()
        Me.RaiseException = pRaiseException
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

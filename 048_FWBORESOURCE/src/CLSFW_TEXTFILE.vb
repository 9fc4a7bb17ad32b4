' Missing own code of the product: the text file kind of CLSFW_FILE that the open/save dialogs and
' CLSFW_CONSTRUCTOR create. It holds what CLSFW_FILE holds; the members that only 138_SolraDex's
' adapters call are left to that part's work.
Imports FWBO_RESOURCE.CLSFW_PUBLICENUM

<ComClass(CLSFW_TEXTFILE.ClassId, CLSFW_TEXTFILE.InterfaceId, CLSFW_TEXTFILE.EventsId)>
Public Class CLSFW_TEXTFILE
    Inherits CLSFW_FILE

    Public Const ClassId As String = "1a4e7c02-5b93-4d61-8f2a-6c0d9e3b4f10"
    Public Const InterfaceId As String = "2b5f8d13-6ca4-4e72-904b-7d1e0f4c5021"
    Public Const EventsId As String = "3c609e24-7db5-4f83-a15c-8e2f105d6132"

    Public Sub New()
        MyBase.New()
        pFileType = EnumFileType.TEXT
    End Sub

    Friend Sub New(ByVal pRaiseException As Boolean)
        Me.New()
        Me.RaiseException = pRaiseException
    End Sub

End Class

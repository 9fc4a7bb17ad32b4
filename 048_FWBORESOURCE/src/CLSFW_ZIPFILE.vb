' Missing own code of the product: the zip archive kind of CLSFW_FILE that the open/save dialogs and
' CLSFW_CONSTRUCTOR create. It holds what CLSFW_FILE holds; the members that only 138_SolraDex's
' adapters call are left to that part's work.
Imports FWBO_RESOURCE.CLSFW_PUBLICENUM

<ComClass(CLSFW_ZIPFILE.ClassId, CLSFW_ZIPFILE.InterfaceId, CLSFW_ZIPFILE.EventsId)>
Public Class CLSFW_ZIPFILE
    Inherits CLSFW_FILE

    Public Const ClassId As String = "4d71af35-8ec6-4094-b26d-9f30216e7243"
    Public Const InterfaceId As String = "5e82b046-9fd7-41a5-837e-a041327f8354"
    Public Const EventsId As String = "6f93c157-a0e8-42b6-948f-b15243809465"

    Public Sub New()
        MyBase.New()
        pFileType = EnumFileType.ZIP
    End Sub

    Friend Sub New(ByVal pRaiseException As Boolean)
        Me.New()
        Me.RaiseException = pRaiseException
    End Sub

End Class

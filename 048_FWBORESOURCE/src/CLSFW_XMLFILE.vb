' Missing own code of the product: the XML file kind of CLSFW_FILE that the open/save dialogs and
' CLSFW_CONSTRUCTOR create. It holds what CLSFW_FILE holds; the members that only 138_SolraDex's
' adapters call are left to that part's work.
Imports FWBO_RESOURCE.CLSFW_PUBLICENUM

<ComClass(CLSFW_XMLFILE.ClassId, CLSFW_XMLFILE.InterfaceId, CLSFW_XMLFILE.EventsId)>
Public Class CLSFW_XMLFILE
    Inherits CLSFW_FILE

    Public Const ClassId As String = "70a4d268-b1f9-43c7-a590-c26354910576"
    Public Const InterfaceId As String = "81b5e379-c20a-44d8-b6a1-d37465a21687"
    Public Const EventsId As String = "92c6f48a-d31b-45e9-87b2-e48576b32798"

    Public Sub New()
        MyBase.New()
        pFileType = EnumFileType.FILE
    End Sub

    Friend Sub New(ByVal pRaiseException As Boolean)
        Me.New()
        Me.RaiseException = pRaiseException
    End Sub

End Class

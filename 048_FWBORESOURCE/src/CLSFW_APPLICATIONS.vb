''' <summary>
''' Typed collection of launchers. Add takes a CLSFW_APPLICATION or any subclass of it.
''' </summary>
<ComClass(CLSFW_APPLICATIONS.ClassId, CLSFW_APPLICATIONS.InterfaceId, CLSFW_APPLICATIONS.EventsId)>
Public Class CLSFW_APPLICATIONS

    Inherits CLSFW_RESOURCESCOLLECTION

    Public Const ClassId As String = "27f78913-58d6-4c8d-93a0-0cd2a69a3e73"
    Public Const InterfaceId As String = "b7501a67-c62d-4b77-b240-628d28900a53"
    Public Const EventsId As String = "3a832d18-e593-49fb-a20c-2c30187d80b0"

    ''' <summary>
    ''' Hidden from COM. Precondition: the element at index is a CLSFW_APPLICATION. The Add below
    ''' guarantees it, the inherited Add overload does not.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(False)>
    Public Overloads ReadOnly Property Item(ByVal index As Integer) As CLSFW_APPLICATION
        Get
            Return MyBase.Item(index)
        End Get
    End Property

    ' COM Visible properties 
    Public Overrides ReadOnly Property Count() As Integer
        Get
            Return MyBase.Count
        End Get
    End Property

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <remarks>Constructor create in VB6 non serve piu in .NET</remarks>
    Friend Sub New(ByVal pRaiseException As Boolean)
        ' RaiseException is set after the parameterless constructor has run.
        Me.New()
        RaiseException = pRaiseException
    End Sub

    ' COM Visible methods
    Public Overloads Sub Dispose()
        ' Cleanup is done by Dispose(True), so finalization is suppressed.
        Me.Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub


    ''' <summary>
    ''' Permette all'utente di inserire un elemento effettivo
    ''' ci deve essere la verifica del tipo
    ''' si utilizza questa funzione in quanto il tipo degli elementi
    ''' può essere eterogeneo
    ''' </summary>
    ''' <param name="Element"></param>
    Public Overloads Sub Add(ByVal Element As CLSFW_APPLICATION)
        MyBase.Add(Element)
    End Sub

    ''' <summary>
    ''' Rimuove un elemento dalla LIST
    ''' </summary>
    ''' <param name="index">index e' l'indice dell'elemento da eliminare</param>
    Public Overrides Overloads Sub Remove(ByVal index As Integer)
        MyBase.Remove(index)

    End Sub

    ''' <summary>
    ''' Clears the LIST of all objects.
    ''' </summary>
    Public Overrides Overloads Sub Clear()
        MyBase.Clear()

    End Sub

#Region "STATUS_MESSAGE"

    Public Overrides ReadOnly Property Status() As CLSFW_PUBLICENUM.EnumStatusType
        Get
            Return MyBase.pStatus.code
        End Get

    End Property

    Public Overrides ReadOnly Property StatusDescription() As String
        Get
            Return MyBase.pStatus.description
        End Get

    End Property


#End Region

End Class

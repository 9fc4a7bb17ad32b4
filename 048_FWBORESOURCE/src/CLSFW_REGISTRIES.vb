' Holds CLSFW_REGISTRY objects as a COM-visible collection, passing each operation on to
' CLSFW_RESOURCESCOLLECTION while narrowing Item and Add to the registry type. Status comes from
' the pStatus inherited through the base chain, and disposal goes through the base
' Dispose(Boolean), which empties the list.
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic
Imports Microsoft.Win32


<ComClass(CLSFW_REGISTRIES.ClassId, CLSFW_REGISTRIES.InterfaceId, CLSFW_REGISTRIES.EventsId)> _
Public Class CLSFW_REGISTRIES
    Inherits CLSFW_RESOURCESCOLLECTION

#Region "GUIDs"

    ' These  GUIDs provide the COM identity for this class 
    ' and its COM interfaces. If you change them, existing 
    ' clients will no longer be able to access the class.
    Public Const ClassId As String = "826b8c96-cc28-4eda-a7c3-9eb7111bb6d8"
    Public Const InterfaceId As String = "ccfc30c2-420a-4f6a-aad4-d4e80fec1704"
    Public Const EventsId As String = "087e6db2-c5e8-4304-b5a7-405ca3c64355"

#End Region

#Region "Interface"

    Public ReadOnly Property Item(ByVal index As Integer) As CLSFW_REGISTRY
        Get
            ' The base returns a CLSFW_VIRTUALRESOURCE, which is converted to CLSFW_REGISTRY on
            ' return, so an element of another type fails the conversion. An index outside 0 to
            ' Count - 1 throws from the underlying list.
            Return MyBase.Item(index)
        End Get
    End Property

    Public Overrides ReadOnly Property Count() As Integer
        Get
            Return MyBase.Count
        End Get
    End Property

#End Region

#Region "Constructor and destructor"

    Public Sub New()
        MyBase.New()
    End Sub

    Friend Sub New(ByVal pRaiseException As Boolean)
        ' MyClass.New runs this class's own parameterless constructor, so the list exists before
        ' RaiseException is set.
        MyClass.New()
        Me.RaiseException = pRaiseException
    End Sub

#End Region

#Region "IDisposable support"

    Public Overloads Sub Dispose()
        ' Dispose(True) resolves to the CLSFW_RESOURCESCOLLECTION override, which empties and
        ' releases the list before the base cleanup runs.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

#Region "Overrides"

    Public Overloads Sub Add(ByVal Element As CLSFW_REGISTRY)
        MyBase.Add(Element)
    End Sub

    Public Overrides Sub Remove(ByVal index As Integer)
        MyBase.Remove(index)
    End Sub

    Public Overrides Sub Clear()
        MyBase.Clear()
    End Sub

    Public Overrides ReadOnly Property Status() As CLSFW_PUBLICENUM.EnumStatusType
        Get
            Return pStatus.code
        End Get
    End Property

    Public Overrides ReadOnly Property StatusDescription() As String
        Get
            Return pStatus.description
        End Get
    End Property

#End Region

End Class

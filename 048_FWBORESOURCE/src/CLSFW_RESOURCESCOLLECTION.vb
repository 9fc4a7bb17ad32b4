' Abstract base for typed resource collections: it owns a generic list of CLSFW_VIRTUALRESOURCE
' items and provides index access, counting, adding, removing and clearing. Status is read from
' the inherited pStatus. Subclasses narrow the element type and forward to these members, and
' disposal empties the list before handing on to CLSFW_BASE.
Imports System.Runtime.InteropServices
Imports apd.Socket.Client
Imports System.DirectoryServices
Imports System.Net.Mail

<ComVisible(False)> _
Public MustInherit Class CLSFW_RESOURCESCOLLECTION
    Inherits CLSFW_BASE

#Region "Private vars"

    Protected Resource As Generic.List(Of CLSFW_VIRTUALRESOURCE)
    Private CurrentIndex As Integer

#End Region

#Region "Interface"

    Default Public Overridable ReadOnly Property Item(ByVal index As Integer) As CLSFW_VIRTUALRESOURCE
        Get
            ' An index outside 0 to Count - 1 throws ArgumentOutOfRangeException from the list.
            Return Resource(index)
        End Get
    End Property

    Public Overridable ReadOnly Property Count() As Integer
        Get
            Return Resource.Count
        End Get
    End Property


#End Region

#Region "Constructor and destructor"

    Public Sub New()
        MyBase.New()
        Resource = New Generic.List(Of CLSFW_VIRTUALRESOURCE)
    End Sub

#End Region

#Region "IDisposable support"

    ''' <summary>
    ''' List.Clear is used here rather than the overridable Clear, so elements are dropped without
    ''' their Dispose being called. The list is then set to Nothing, so the collection cannot be
    ''' used after disposal.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disp As Boolean)
        If Not disposed Then
            If disp Then
                Resource.Clear()
                Resource = Nothing
            End If
        End If
        MyBase.Dispose(disp)
    End Sub

#End Region

#Region "Overrides"

    Public Overridable Overloads Sub Add(ByVal Element As CLSFW_VIRTUALRESOURCE)
        Resource.Add(Element)
    End Sub

    Public Overridable Sub Remove(ByVal index As Integer)
        ' An out-of-range index raises a plain Exception. Unlike in Clear, the removed element is
        ' not disposed.
        If index > Resource.Count - 1 Or index < 0 Then
            Throw New Exception("CLSFW_RESOURCECOLLECTION: Elemento non trovato")
        End If
        Resource.RemoveAt(index)
    End Sub

    Public Overridable Sub Clear()
        While Resource.Count > 0
            ' Each element is taken off the front before it is disposed, so the list never holds a
            ' disposed element, and an exception from Dispose leaves the remaining items in place.
            Dim oElem As CLSFW_VIRTUALRESOURCE = Resource(0)
            Resource.RemoveAt(0)
            oElem.Dispose()
        End While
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

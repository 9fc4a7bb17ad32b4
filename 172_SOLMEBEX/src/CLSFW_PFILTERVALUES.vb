Imports System.Runtime.InteropServices
''' <summary>
''' A copy of a field's filter values (missing from the sources), so the host needs no grid object.
''' </summary>
<ClassInterface(ClassInterfaceType.None)>
Public Class CLSFW_PFILTERVALUES
    Implements IPFILTERVALUESInterface

    Private _Values As Object() = New Object() {}

    Public Sub SetValues(ByVal values As Object())
        _Values = If(values Is Nothing, New Object() {}, CType(values.Clone(), Object()))
    End Sub

    Public ReadOnly Property Count() As Integer Implements IPFILTERVALUESInterface.Count
        Get
            Return _Values.Length
        End Get
    End Property

    Public ReadOnly Property Item(ByVal index As Integer) As Object
        Get
            Return _Values(index)
        End Get
    End Property

End Class

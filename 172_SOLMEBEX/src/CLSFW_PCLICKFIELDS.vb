Imports System.Runtime.InteropServices
''' <summary>
''' The values of the row or column fields of a clicked header, in field order (missing from the
''' sources): field name and value by position.
''' </summary>
<ClassInterface(ClassInterfaceType.AutoDual)>
Public Class CLSFW_PCLICKFIELDS

    Private ReadOnly _Names As New List(Of String)
    Private ReadOnly _Values As New List(Of Object)

    Public Sub AddItem(ByVal FieldName As String, ByVal Value As Object)
        _Names.Add(FieldName)
        _Values.Add(Value)
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return _Values.Count
        End Get
    End Property

    Public ReadOnly Property FieldName(ByVal index As Integer) As String
        Get
            Return _Names(index)
        End Get
    End Property

    Public ReadOnly Property Item(ByVal index As Integer) As Object
        Get
            Return _Values(index)
        End Get
    End Property

End Class

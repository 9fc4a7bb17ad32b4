' Exposes a list of pivot grid fields to IPFIELDSInterface callers and wraps each entry in a newly
' bound CLSFW_PFIELD on request. BindFields must run before Count or Item is used.
Imports DevExpress.XtraPivotGrid
Imports System.Runtime.InteropServices
<ClassInterface(ClassInterfaceType.None)>
Public Class CLSFW_PFIELDS
    Implements IPFIELDSInterface

    Private _ObjectRef As System.Collections.Generic.List(Of PivotGridField)


    Public Sub BindFields(ByRef myFields As System.Collections.Generic.List(Of PivotGridField))
        ' Keeps the caller's list itself, so later additions or removals show up in Count and
        ' Item.
        _ObjectRef = myFields
    End Sub

    Public ReadOnly Property Count() As Integer Implements IPFIELDSInterface.Count
        Get
            Return _ObjectRef.Count
        End Get
    End Property

    Public ReadOnly Property Item(ByVal index As Integer) As CLSFW_PFIELD
        Get
            Dim myItem As New CLSFW_PFIELD

            ' A Nothing entry yields Nothing, an index outside the list throws from the List
            ' indexer, and every read returns a fresh wrapper.
            If Not IsNothing(_ObjectRef(index)) Then
                myItem.BindField(_ObjectRef(index))
                Return myItem
            Else
                Return Nothing
            End If

        End Get
    End Property

End Class

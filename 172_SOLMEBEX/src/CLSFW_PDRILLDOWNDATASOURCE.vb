' Wraps a pivot drill-down data source for IPDRILLDOWNDATASOURCEInterface callers and hands out
' each row as a new CLSFW_PDRILLDOWNDATAROW. ObjectRef must hold a PivotDrillDownDataSource before
' RowCount or either indexer is used.
Imports DevExpress.XtraPivotGrid
Imports System.Runtime.InteropServices
<ClassInterface(ClassInterfaceType.None)>
Public Class CLSFW_PDRILLDOWNDATASOURCE
    Implements IPDRILLDOWNDATASOURCEInterface

    Private _ObjectRef As PivotDrillDownDataSource

    Public Property ObjectRef() As Object Implements IPDRILLDOWNDATASOURCEInterface.ObjectRef
        Get
            Return _ObjectRef
        End Get
        Set(ByVal value As Object)
            _ObjectRef = value
        End Set
    End Property

    Public ReadOnly Property RowCount() As Integer Implements IPDRILLDOWNDATASOURCEInterface.RowCount
        Get
            Return _ObjectRef.RowCount
        End Get
    End Property

    Public ReadOnly Property Item(ByVal index As Integer) As CLSFW_PDRILLDOWNDATAROW Implements IPDRILLDOWNDATASOURCEInterface.Item
        Get
            ' A fresh wrapper is built on every access, so two reads of the same index give
            ' different objects over the same row.
            Dim myItem As New CLSFW_PDRILLDOWNDATAROW
            myItem.ObjectRef = _ObjectRef.Item(index)
            Return myItem
        End Get
    End Property

    Public ReadOnly Property ItemByName(ByVal index As String) As CLSFW_PDRILLDOWNDATAROW Implements IPDRILLDOWNDATASOURCEInterface.ItemByName
        Get
            Dim myItem As New CLSFW_PDRILLDOWNDATAROW
            ' The string is converted with CInt and used as a row position, not matched against
            ' names: "2" yields row 2, and non-numeric text throws on the conversion.
            myItem.ObjectRef = _ObjectRef.Item(CInt(index))
            Return myItem
        End Get
    End Property
End Class

' Wraps one drill-down data row so callers of IPDRILLDOWNDATAROWInterface can read and write its
' values by column name or by position. Each call goes straight to the wrapped
' PivotDrillDownDataRow, which must first be set through ObjectRef.
Imports DevExpress.XtraPivotGrid
Imports System.Runtime.InteropServices
<ClassInterface(ClassInterfaceType.None)>
Public Class CLSFW_PDRILLDOWNDATAROW
    Implements IPDRILLDOWNDATAROWInterface

    Private _ObjectRef As PivotDrillDownDataRow

    Public Property ObjectRef() As Object Implements IPDRILLDOWNDATAROWInterface.ObjectRef
        Get
            Return _ObjectRef
        End Get
        Set(ByVal value As Object)
            _ObjectRef = value
        End Set
    End Property


    ''' <summary>
    ''' A String index selects the Item overload that looks up by field name, while the Integer
    ''' index in GetValue selects the positional overload.
    ''' </summary>
    Public ReadOnly Property GetValueByName(ByVal index As String) As Object Implements IPDRILLDOWNDATAROWInterface.GetValueByName
        Get
            Return _ObjectRef.Item(index)
        End Get
    End Property

    ''' <summary>
    ''' The value goes into the wrapped row; nothing is kept in this wrapper.
    ''' </summary>
    Public Sub SetValueByName(ByVal index As String, ByVal value As Object) Implements IPDRILLDOWNDATAROWInterface.SetValueByName
        _ObjectRef.Item(index) = value
    End Sub

    Public ReadOnly Property GetValue(ByVal index As Integer) As Object Implements IPDRILLDOWNDATAROWInterface.GetValue
        Get
            Return _ObjectRef.Item(index)

        End Get
    End Property

    Public Sub SetValue(ByVal index As Integer, ByVal value As Object) Implements IPDRILLDOWNDATAROWInterface.SetValue
        _ObjectRef.Item(index) = value
    End Sub
End Class

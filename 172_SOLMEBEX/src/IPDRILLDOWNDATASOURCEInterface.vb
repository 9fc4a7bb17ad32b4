''' <summary>
''' The COM interface IPDRILLDOWNDATASOURCEInterface (missing from the sources): the members that its class marks with
''' Implements.
''' </summary>
Public Interface IPDRILLDOWNDATASOURCEInterface

    Property ObjectRef() As Object
    ReadOnly Property RowCount() As Integer
    ReadOnly Property Item(ByVal index As Integer) As CLSFW_PDRILLDOWNDATAROW
    ReadOnly Property ItemByName(ByVal index As String) As CLSFW_PDRILLDOWNDATAROW

End Interface

''' <summary>
''' The COM interface IPDRILLDOWNDATAROWInterface (missing from the sources): the members that its class marks with
''' Implements.
''' </summary>
Public Interface IPDRILLDOWNDATAROWInterface

    Property ObjectRef() As Object
    ReadOnly Property GetValueByName(ByVal index As String) As Object
    Sub SetValueByName(ByVal index As String, ByVal value As Object)
    ReadOnly Property GetValue(ByVal index As Integer) As Object
    Sub SetValue(ByVal index As Integer, ByVal value As Object)

End Interface

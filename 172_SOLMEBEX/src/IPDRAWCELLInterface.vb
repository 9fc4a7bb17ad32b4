''' <summary>
''' The COM interface IPDRAWCELLInterface (missing from the sources): the members that its class marks with
''' Implements.
''' </summary>
Public Interface IPDRAWCELLInterface

    Property ObjectRef() As Object
    Property CellValue As Object
    Property DataField As String
    Property CellDisplayText As String
    Property RowValueType As enm_PVALUETYPE
    Property BackColor As Integer
    Property ForeColor As Integer
    Property Focused As Boolean
    Property FontName As String
    Property FontSize As Integer
    Property FontStyle As enm_PFONTSTYLES
    Property TextHAlign As enm_PHORIZALIGN

End Interface

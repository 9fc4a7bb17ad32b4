''' <summary>
''' The COM interface IPCUSTOMCELLDISPLAYInterface (missing from the sources): the members that its class marks with
''' Implements.
''' </summary>
Public Interface IPCUSTOMCELLDISPLAYInterface

    Property ObjectRef() As Object
    Property DrillDownDataSource() As CLSFW_PDRILLDOWNDATASOURCE
    Property DataField() As String
    Property CellValue() As Object
    Property CellDisplayText() As String
    Property ColumnField() As String
    Property ColumnIndex() As Integer
    Property ColumnFieldValue() As Object
    Property RowField() As String
    Property RowIndex() As Integer
    Property RowFieldValue() As Object
    Property RowValueType() As enm_PSUMMARYTYPE

End Interface

''' <summary>
''' The COM interface IPCELLCLICKInterface (missing from the sources): the members that its class marks with
''' Implements.
''' </summary>
Public Interface IPCELLCLICKInterface

    Property ObjectRef() As Object
    Property DrillDownDataSource() As CLSFW_PDRILLDOWNDATASOURCE
    Property CellValue() As Object
    Property CellDisplayText() As String
    Property ColumnField() As String
    Property ColumnIndex() As Integer
    Property ColumnFieldValue() As Object
    Property AllRowFieldValues() As CLSFW_PCLICKFIELDS
    Property AllColumnFieldValues() As CLSFW_PCLICKFIELDS
    Property RowField() As String
    Property RowIndex() As Integer
    Property RowFieldValue() As Object
    Property RowValueType() As enm_PSUMMARYTYPE
    Property Focused() As Boolean

End Interface

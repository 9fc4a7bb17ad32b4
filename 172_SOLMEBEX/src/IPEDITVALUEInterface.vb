''' <summary>
''' The COM interface IPEDITVALUEInterface (missing from the sources): the members that its class marks with
''' Implements.
''' </summary>
Public Interface IPEDITVALUEInterface

    Property ObjectRef() As Object
    Property DrillDownDataSource() As CLSFW_PDRILLDOWNDATASOURCE
    Property DataField() As String
    Property EditValue() As String
    Property EditorText() As String
    Property ColumnField() As String
    Property ColumnFieldValue() As Object
    Property RowField() As String
    Property RowFieldValue() As Object
    Property ColumnFieldIndex() As Integer
    Property RowFieldIndex() As Integer

End Interface

''' <summary>
''' Holds the old and new cell coordinates of a scroll and the row and column field names with their
''' values. It also holds the previous column value and all row and column field values.
''' </summary>
Public Interface IPSCROLLEVENTInterface

    Property NewValue() As CLSFW_PCELLCOORD
    Property OldValue() As CLSFW_PCELLCOORD
    Property ColumnFieldValue() As Object
    Property ColumnOldFieldValue() As Object
    Property ColumnField() As String
    Property RowField() As String
    Property RowFieldValue() As Object
    Property AllRowFieldValues() As CLSFW_PCLICKFIELDS
    Property AllColumnFieldValues() As CLSFW_PCLICKFIELDS


End Interface

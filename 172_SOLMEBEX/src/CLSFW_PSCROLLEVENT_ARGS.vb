Imports System.Runtime.InteropServices
''' <summary>
''' The arguments of the grid's scroll event (missing from the sources): old and new top-left cell and
''' the field values there.
''' </summary>
<ClassInterface(ClassInterfaceType.None)>
Public Class CLSFW_PSCROLLEVENT_ARGS
    Implements IPSCROLLEVENTInterface

    Public Property NewValue() As CLSFW_PCELLCOORD Implements IPSCROLLEVENTInterface.NewValue
    Public Property OldValue() As CLSFW_PCELLCOORD Implements IPSCROLLEVENTInterface.OldValue
    Public Property ColumnFieldValue() As Object Implements IPSCROLLEVENTInterface.ColumnFieldValue
    Public Property ColumnOldFieldValue() As Object Implements IPSCROLLEVENTInterface.ColumnOldFieldValue
    Public Property ColumnField() As String Implements IPSCROLLEVENTInterface.ColumnField
    Public Property RowField() As String Implements IPSCROLLEVENTInterface.RowField
    Public Property RowFieldValue() As Object Implements IPSCROLLEVENTInterface.RowFieldValue
    Public Property AllRowFieldValues() As CLSFW_PCLICKFIELDS Implements IPSCROLLEVENTInterface.AllRowFieldValues
    Public Property AllColumnFieldValues() As CLSFW_PCLICKFIELDS Implements IPSCROLLEVENTInterface.AllColumnFieldValues

End Class

' Carries the details of one pivot grid custom cell display text event to callers of
' IPCUSTOMCELLDISPLAYInterface. Most members are stored values set by the code that raises the
' event. CellDisplayText is the exception: it writes through to the wrapped
' PivotCellDisplayTextEventArgs, so the text a caller assigns becomes the grid's display text for
' that cell. ObjectRef must therefore be assigned before CellDisplayText for a change to reach the
' grid.
Imports DevExpress.XtraPivotGrid
Imports System.Runtime.InteropServices
<ClassInterface(ClassInterfaceType.None)>
Public Class CLSFW_PCUSTOMCELLDISPLAYEVENT_ARGS
    Implements IPCUSTOMCELLDISPLAYInterface


    ''' <summary>
    ''' Set only through ObjectRef, which takes Object; a value of another type fails at run time on
    ''' the implicit conversion.
    ''' </summary>
    Private _ObjectRef As PivotCellDisplayTextEventArgs

    Private _DataField As String

    Private _ColumnField As String
    Private _ColumnIndex As Integer
    Private _ColumnFieldValue As Object

    Private _RowField As String
    Private _RowIndex As Integer
    Private _RowFieldValue As Object
    Private _RowValueType As enm_PSUMMARYTYPE

    Private _CellValue As Object
    Private _CellDisplayText As String

    Private _DrillDownDataSource As CLSFW_PDRILLDOWNDATASOURCE

    Public Property ObjectRef() As Object Implements IPCUSTOMCELLDISPLAYInterface.ObjectRef
        Get
            Return _ObjectRef
        End Get
        Set(ByVal value As Object)
            _ObjectRef = value
        End Set
    End Property

    Public Property DrillDownDataSource() As CLSFW_PDRILLDOWNDATASOURCE Implements IPCUSTOMCELLDISPLAYInterface.DrillDownDataSource
        Get
            Return _DrillDownDataSource
        End Get
        Set(ByVal value As CLSFW_PDRILLDOWNDATASOURCE)
            _DrillDownDataSource = value
        End Set
    End Property

    Public Property DataField() As String Implements IPCUSTOMCELLDISPLAYInterface.DataField
        Get
            Return _DataField
        End Get
        Set(ByVal value As String)
            _DataField = value

        End Set

    End Property

    Public Property CellValue() As Object Implements IPCUSTOMCELLDISPLAYInterface.CellValue

        Get
            Return _CellValue
        End Get
        Set(ByVal value As Object)
            ' A Nothing value is stored as an empty string, so once assigned the getter returns ""
            ' rather than Nothing.
            If Not value Is Nothing Then
                _CellValue = value
            Else
                _CellValue = ""
            End If

        End Set

    End Property

    Public Property CellDisplayText() As String Implements IPCUSTOMCELLDISPLAYInterface.CellDisplayText
        Get
            ' Returns the text last assigned here, not the wrapped args' current DisplayText.
            Return _CellDisplayText
        End Get
        Set(ByVal value As String)
            _CellDisplayText = value
            ' Without wrapped args the text is kept only locally and the grid is unaffected; with
            ' them, the assignment replaces the DisplayText the grid uses for this cell.
            If Not _ObjectRef Is Nothing Then
                _ObjectRef.DisplayText = value
            End If
        End Set
    End Property


    Public Property ColumnField() As String Implements IPCUSTOMCELLDISPLAYInterface.ColumnField
        Get
            Return _ColumnField
        End Get
        Set(ByVal value As String)
            _ColumnField = value

        End Set
    End Property


    Public Property ColumnIndex() As Integer Implements IPCUSTOMCELLDISPLAYInterface.ColumnIndex
        Get
            Return _ColumnIndex
        End Get
        Set(ByVal value As Integer)
            _ColumnIndex = value

        End Set
    End Property

    Public Property ColumnFieldValue() As Object Implements IPCUSTOMCELLDISPLAYInterface.ColumnFieldValue
        Get
            Return _ColumnFieldValue
        End Get
        Set(ByVal value As Object)
            _ColumnFieldValue = value

        End Set

    End Property


    Public Property RowField() As String Implements IPCUSTOMCELLDISPLAYInterface.RowField
        Get
            Return _RowField
        End Get
        Set(ByVal value As String)
            _RowField = value

        End Set
    End Property

    Public Property RowIndex() As Integer Implements IPCUSTOMCELLDISPLAYInterface.RowIndex
        Get
            Return _RowIndex
        End Get
        Set(ByVal value As Integer)
            _RowIndex = value

        End Set
    End Property

    Public Property RowFieldValue() As Object Implements IPCUSTOMCELLDISPLAYInterface.RowFieldValue
        Get
            Return _RowFieldValue
        End Get
        Set(ByVal value As Object)
            _RowFieldValue = value

        End Set
    End Property

    Public Property RowValueType() As enm_PSUMMARYTYPE Implements IPCUSTOMCELLDISPLAYInterface.RowValueType
        Get
            Return _RowValueType
        End Get
        Set(ByVal value As enm_PSUMMARYTYPE)
            _RowValueType = value
        End Set
    End Property
End Class

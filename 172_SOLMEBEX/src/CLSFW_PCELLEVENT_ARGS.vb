' Carries the details of one pivot grid cell event to callers that reach it only through
' IPCELLCLICKInterface, because ClassInterfaceType.None exposes no class interface to COM. The
' code that fills it sets the field names, indexes, values and drill-down source as plain stored
' values, and keeps the wrapped PivotCellEventArgs and the PivotGridControl alongside them.
' Focused is the one member that reaches back into the grid. Reading it queries the wrapped event
' args, and setting it to True moves the grid's focused cell from ColumnIndex and RowIndex, so
' those values and ControlRef must be set first.
Imports DevExpress.XtraPivotGrid
Imports System.Runtime.InteropServices
<ClassInterface(ClassInterfaceType.None)>
Public Class CLSFW_PCELLEVENT_ARGS
    Implements IPCELLCLICKInterface


    Private _ControlRef As PivotGridControl

    ''' <summary>
    ''' Shared by ObjectRefClass (typed, Friend) and ObjectRef (Object, for the interface); a value
    ''' of another type assigned through ObjectRef fails at run time on the implicit conversion.
    ''' </summary>
    Private _ObjectRef As PivotCellEventArgs

    Private _DataField As String

    Private _ColumnField As String
    Private _ColumnIndex As Integer
    Private _ColumnFieldValue As Object

    Private _RowField As String
    Private _RowIndex As Integer
    Private _RowFieldValue As Object
    Private _RowValueType As enm_PSUMMARYTYPE

    Private _AllRowFieldValues As CLSFW_PCLICKFIELDS

    Private _AllColumnFieldValues As CLSFW_PCLICKFIELDS

    Private _CellValue As Object
    Private _CellDisplayText As String

    Private _DrillDownDataSource As CLSFW_PDRILLDOWNDATASOURCE

    Private _Focused As Boolean

    Friend Property ObjectRefClass() As PivotCellEventArgs
        Get
            Return _ObjectRef
        End Get
        Set(ByVal value As PivotCellEventArgs)
            _ObjectRef = value
        End Set
    End Property

    ''' <summary>
    ''' Public but not declared by IPCELLCLICKInterface, so under ClassInterfaceType.None only .NET
    ''' code can reach it; the Focused setter needs it to move the focus.
    ''' </summary>
    Public Property ControlRef() As PivotGridControl
        Get
            Return _ControlRef
        End Get
        Set(ByVal value As PivotGridControl)
            _ControlRef = value
        End Set
    End Property

    Public Property ObjectRef() As Object Implements IPCELLCLICKInterface.ObjectRef
        Get
            Return _ObjectRef
        End Get
        Set(ByVal value As Object)
            _ObjectRef = value
        End Set
    End Property

    Public Property DrillDownDataSource() As CLSFW_PDRILLDOWNDATASOURCE Implements IPCELLCLICKInterface.DrillDownDataSource
        Get
            Return _DrillDownDataSource
        End Get
        Set(ByVal value As CLSFW_PDRILLDOWNDATASOURCE)
            _DrillDownDataSource = value
        End Set
    End Property

    ''' <summary>
    ''' Like ControlRef, this is outside the interface and so not visible to COM callers.
    ''' </summary>
    Public Property DataField() As String
        Get
            Return _DataField
        End Get
        Set(ByVal value As String)
            _DataField = value

        End Set

    End Property

    Public Property CellValue() As Object Implements IPCELLCLICKInterface.CellValue

        Get
            Return _CellValue
        End Get
        Set(ByVal value As Object)
            ' A Nothing value is stored as an empty string, so after any assignment the getter
            ' never returns Nothing; before the first assignment it still does.
            If Not value Is Nothing Then
                _CellValue = value
            Else
                _CellValue = ""
            End If

        End Set

    End Property

    ''' <summary>
    ''' Stored only; changing it here does not alter what the grid draws for the cell.
    ''' </summary>
    Public Property CellDisplayText() As String Implements IPCELLCLICKInterface.CellDisplayText
        Get
            Return _CellDisplayText
        End Get
        Set(ByVal value As String)
            _CellDisplayText = value
        End Set
    End Property

    Public Property ColumnField() As String Implements IPCELLCLICKInterface.ColumnField
        Get
            Return _ColumnField
        End Get
        Set(ByVal value As String)
            _ColumnField = value

        End Set
    End Property


    Public Property ColumnIndex() As Integer Implements IPCELLCLICKInterface.ColumnIndex
        Get
            Return _ColumnIndex
        End Get
        Set(ByVal value As Integer)
            _ColumnIndex = value

        End Set
    End Property

    Public Property ColumnFieldValue() As Object Implements IPCELLCLICKInterface.ColumnFieldValue
        Get
            Return _ColumnFieldValue
        End Get
        Set(ByVal value As Object)
            _ColumnFieldValue = value

        End Set

    End Property

    Public Property AllRowFieldValues() As CLSFW_PCLICKFIELDS Implements IPCELLCLICKInterface.AllRowFieldValues
        Get
            Return _AllRowFieldValues
        End Get
        Set(ByVal value As CLSFW_PCLICKFIELDS)
            _AllRowFieldValues = value

        End Set
    End Property

    Public Property AllColumnFieldValues() As CLSFW_PCLICKFIELDS Implements IPCELLCLICKInterface.AllColumnFieldValues
        Get
            Return _AllColumnFieldValues
        End Get
        Set(ByVal value As CLSFW_PCLICKFIELDS)
            _AllColumnFieldValues = value

        End Set
    End Property

    Public Property RowField() As String Implements IPCELLCLICKInterface.RowField
        Get
            Return _RowField
        End Get
        Set(ByVal value As String)
            _RowField = value

        End Set
    End Property

    Public Property RowIndex() As Integer Implements IPCELLCLICKInterface.RowIndex
        Get
            Return _RowIndex
        End Get
        Set(ByVal value As Integer)
            _RowIndex = value

        End Set
    End Property

    Public Property RowFieldValue() As Object Implements IPCELLCLICKInterface.RowFieldValue
        Get
            Return _RowFieldValue
        End Get
        Set(ByVal value As Object)
            _RowFieldValue = value

        End Set
    End Property

    Public Property RowValueType() As enm_PSUMMARYTYPE Implements IPCELLCLICKInterface.RowValueType
        Get
            Return _RowValueType
        End Get
        Set(ByVal value As enm_PSUMMARYTYPE)
            _RowValueType = value
        End Set
    End Property

    ''' <summary>
    ''' Friend on the class side, yet reachable through IPCELLCLICKInterface.Focused because it
    ''' implements that member.
    ''' </summary>
    Friend Property Focused() As Boolean Implements IPCELLCLICKInterface.Focused
        Get
            ' The answer comes from the wrapped event args, not from the stored flag, so ObjectRef
            ' must be set before this is read.
            Return _ObjectRef.Focused

        End Get
        Set(ByVal value As Boolean)
            _Focused = value

            ' Setting False only records the flag and leaves the grid's focus where it is.
            If value Then


                Dim cc As PivotGridControl = Me.ControlRef
                If (cc Is Nothing) Then
                    Throw New ArgumentException("ControlRef null")
                Else


                    ' Point's X is the column and Y the row, so ColumnIndex 3 with RowIndex 5
                    ' focuses Point(3, 5); both indexes must be assigned before Focused = True.
                    cc.Cells.FocusedCell = New Point(Me.ColumnIndex, Me.RowIndex)

                End If

            End If

        End Set
    End Property
End Class

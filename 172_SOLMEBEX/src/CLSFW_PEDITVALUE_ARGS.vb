' Carries an edit-value-changed event from the pivot grid to IPEDITVALUEInterface callers. Field
' names, values and indexes are plain stored values. EditValue and EditorText also write through
' to the editor of the wrapped EditValueChangedEventArgs, letting a caller replace what the
' in-place editor holds. ObjectRef must be set before either of those two setters runs.
Imports DevExpress.XtraPivotGrid
Imports System.Runtime.InteropServices
<ClassInterface(ClassInterfaceType.None)>
Public Class CLSFW_PEDITVALUE_ARGS
    Implements IPEDITVALUEInterface

    Private _ObjectRef As EditValueChangedEventArgs

    Private _DataField As String

    Private _EditValue As String
    Private _EditorText As String


    Private _ColumnField As String
    Private _RowField As String
    Private _ColumnFieldIndex As Integer
    Private _ColumnFieldValue As Object
    Private _RowFieldIndex As Integer
    Private _RowFieldValue As Object

    Private _DrillDownDataSource As CLSFW_PDRILLDOWNDATASOURCE

    Public Property ObjectRef() As Object Implements IPEDITVALUEInterface.ObjectRef
        Get
            Return _ObjectRef
        End Get
        Set(ByVal value As Object)
            _ObjectRef = value
        End Set
    End Property

    Public Property DrillDownDataSource() As CLSFW_PDRILLDOWNDATASOURCE Implements IPEDITVALUEInterface.DrillDownDataSource
        Get
            Return _DrillDownDataSource
        End Get
        Set(ByVal value As CLSFW_PDRILLDOWNDATASOURCE)
            _DrillDownDataSource = value
        End Set
    End Property

    Public Property DataField() As String Implements IPEDITVALUEInterface.DataField
        Get
            Return _DataField
        End Get
        Set(ByVal value As String)
            _DataField = value

        End Set

    End Property

    Public Property EditValue() As String Implements IPEDITVALUEInterface.EditValue
        Get
            ' Returns the last value assigned here, not the editor's current value.
            Return _EditValue
        End Get
        Set(ByVal value As String)
            _EditValue = value
            ' The cached copy changes first and the live editor second, so with no wrapped args
            ' this line throws after the cache has already been updated.
            _ObjectRef.Editor.EditValue = value
        End Set
    End Property

    Public Property EditorText() As String Implements IPEDITVALUEInterface.EditorText
        Get
            Return _EditorText
        End Get
        Set(ByVal value As String)
            _EditorText = value
            ' Sets the editor's shown text directly and independently of EditValue, so the two can
            ' be given different strings.
            _ObjectRef.Editor.Text = value
        End Set
    End Property


    Public Property ColumnField() As String Implements IPEDITVALUEInterface.ColumnField
        Get
            Return _ColumnField
        End Get
        Set(ByVal value As String)
            _ColumnField = value

        End Set
    End Property
    Public Property ColumnFieldValue() As Object Implements IPEDITVALUEInterface.ColumnFieldValue
        Get
            Return _ColumnFieldValue
        End Get
        Set(ByVal value As Object)
            _ColumnFieldValue = value

        End Set
    End Property


    Public Property RowField() As String Implements IPEDITVALUEInterface.RowField
        Get
            Return _RowField
        End Get
        Set(ByVal value As String)
            _RowField = value

        End Set
    End Property

    Public Property RowFieldValue() As Object Implements IPEDITVALUEInterface.RowFieldValue
        Get
            Return _RowFieldValue
        End Get
        Set(ByVal value As Object)
            _RowFieldValue = value

        End Set
    End Property
    ''' <summary>
    ''' ColumnFieldIndex and RowFieldIndex are stored only; nothing here uses them to locate the
    ''' cell.
    ''' </summary>
    Public Property ColumnFieldIndex() As Integer Implements IPEDITVALUEInterface.ColumnFieldIndex
        Get
            Return _ColumnFieldIndex
        End Get
        Set(ByVal value As Integer)
            _ColumnFieldIndex = value

        End Set
    End Property

    Public Property RowFieldIndex() As Integer Implements IPEDITVALUEInterface.RowFieldIndex
        Get
            Return _RowFieldIndex
        End Get
        Set(ByVal value As Integer)
            _RowFieldIndex = value

        End Set
    End Property

End Class

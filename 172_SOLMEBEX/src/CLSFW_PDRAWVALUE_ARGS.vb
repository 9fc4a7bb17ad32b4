Imports DevExpress.XtraPivotGrid
''' <summary>
''' The arguments of the event that draws a field value (missing from the sources), built like
''' CLSFW_PDRAWCELL_ARGS: the getters return the values set, and the appearance setters write through
''' to the grid's event arguments held in ObjectRef.
''' </summary>
<System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)>
Public Class CLSFW_PDRAWVALUE_ARGS

    Private _ObjectRef As PivotCustomDrawFieldValueEventArgs
    Private _BackColor As Integer
    Private _ForeColor As Integer
    Private _FontName As String
    Private _FontSize As Integer
    Private _FontStyle As enm_PFONTSTYLES

    Public Property ObjectRef() As Object
        Get
            Return _ObjectRef
        End Get
        Set(value As Object)
            _ObjectRef = value
        End Set
    End Property

    Public Property DataField As String
    Public Property ValueDisplayText As String
    Public Property TextHAlign As enm_PHORIZALIGN

    Public Property BackColor As Integer
        Get
            Return _BackColor
        End Get
        Set(value As Integer)
            _BackColor = value
            _ObjectRef.Appearance.BackColor = ActiveXControlHelpers.GetColorFromOleColor(value)
            _ObjectRef.Appearance.BackColor2 = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    Public Property ForeColor As Integer
        Get
            Return _ForeColor
        End Get
        Set(value As Integer)
            _ForeColor = value
            _ObjectRef.Appearance.ForeColor = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    Public Property FontName As String
        Get
            Return _FontName
        End Get
        Set(value As String)
            _FontName = value
            _ObjectRef.Appearance.Font = New Font(value, _ObjectRef.Appearance.Font.Size)
        End Set
    End Property

    Public Property FontSize As Integer
        Get
            Return _FontSize
        End Get
        Set(value As Integer)
            _FontSize = value
            _ObjectRef.Appearance.Font = New Font(_ObjectRef.Appearance.Font.FontFamily, value)
        End Set
    End Property

    Public Property FontStyle As enm_PFONTSTYLES
        Get
            Return _FontStyle
        End Get
        Set(value As enm_PFONTSTYLES)
            _FontStyle = value
            _ObjectRef.Appearance.Font = New Font(_ObjectRef.Appearance.Font, CType(value, System.Drawing.FontStyle))
        End Set
    End Property

End Class
